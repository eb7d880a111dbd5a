/*
 * Scans a server package folder for .dll and .exe files and turns each one into an
 * EntornoInstalacionModel with a destination path, a version and an optional MD5 hash. It can then
 * replace the product's rows in the Ficheros table with that list. The scan raises ProgressUpdate
 * once per file with a running percentage. Data access goes through one FicherosDAO created in the
 * constructor, and the shared instance is built lazily through Instance. getFichero opens a server
 * file for reading and hands the open stream to the caller.
 */
using System;
using System.Text;
using System.Data;
using System.Linq;
using System.IO;
using System.Collections.Generic;
using System.Security.Cryptography;
using Instalador;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Diagnostics;
namespace Instalador
{

    public class FicherosManager
    {
        private FicherosDAO d_ficheros;
        /// <summary>
        /// Lazy singleton with no locking, so two threads that reach Instance first at the same
        /// moment may each build an instance.
        /// </summary>
        private static FicherosManager _Instance;

        public FicherosManager()
        {
            d_ficheros = new FicherosDAO();
        }

        public static FicherosManager Instance
        {
            get
            {
                if (_Instance == null)
                {
                    {
                        // If the constructor throws, the error is cleared and swallowed, Instance
                        // returns null, and the next access tries again.
                        try
                        {
                            _Instance = new FicherosManager();
                        }
                        catch (Exception)
                        {
                            ProjectData.ClearProjectError();
                        }
                    }
                }
                return _Instance;
            }
        }




        public DataTable getTableFicheros(EntornoInstalacionModel o_entornoInstalacion)
        {
            try
            {
                return d_ficheros.getTableFicheros(o_entornoInstalacion);
            }
            catch (Exception)
            {
                throw;
            }
        }




        /// <summary>
    /// Función para recuperar los ficheros de la carpeta indicada del servidor
    /// </summary>
    /// <param name="Path">El Path es el packages del servidor</param>
    /// <param name="producto"></param>
    /// <param name="exceptionDirList">Lista de carpetas que no se añaden</param>
    /// <param name="saveToBBDD"> Definimos si el resultado o el archivo donde se va a guardar o escribir el resultado</param>
    /// <param name="calculateHash"></param>
    /// <returns></returns>
        public List<EntornoInstalacionModel> DirectorioToDdBb(string Path, string producto, List<string> exceptionDirList = null, bool saveToBBDD = true, bool calculateHash = true)
        {
            // Excluded folders work by collecting every file under each exception folder and then
            // rejecting any scanned file whose DirectoryName equals one of those files'
            // DirectoryName. A subfolder holding no files therefore adds nothing, and exception
            // paths must be written the same way as Path for the strings to match.
            try
            {
                var d = new DirectoryInfo(Path);
                var files = d.GetFiles("*.*", SearchOption.AllDirectories);
                var fileExceptionList = new List<FileInfo>();
                if (exceptionDirList != null)
                {
                    // Para cada carpeta incluida en la lista de excepcion se añade la collección de ficheros a la collección de ficheros
                    foreach (string exceptionDir in exceptionDirList)
                    {
                        var di = new DirectoryInfo(exceptionDir);
                        fileExceptionList.AddRange(di.GetFiles("*.*", SearchOption.AllDirectories).ToList());
                    }
                }

                // The extension test is case-sensitive, so ".DLL" or ".EXE" files are skipped. The
                // query is lazy: it runs once for the Count below and again in the foreach, so the
                // exclusion list is scanned twice per file.
                var fileList = from file in files
            where (file.Extension == ".dll" || file.Extension == ".exe") && findDirectory(file.DirectoryName, fileExceptionList) == false
            select new
            {
                file.DirectoryName,
                file.Name,
                file.FullName
            };
                // i starts at 1 so the last file reports 100; with 3 files the percentages are 33,
                // 67 and 100. With no matching files the loop never runs, so the division by zero
                // is never reached.
                int i = 1;
                int totalFicherosEnviados = fileList.ToList().Count;
                var l_entornoInstalacion = new List<EntornoInstalacionModel>();
                foreach (var @in in fileList)
                {
                    // Copying the delegate to a local before the null check stops a concurrent
                    // unsubscribe from making it null between the check and the call.
                    ProgressUpdateEventHandler progressUpdateEvent = ProgressUpdateEvent;
                    if (progressUpdateEvent is object)
                        progressUpdateEvent(@in.FullName, Convert.ToInt32(Math.Round(Math.Round(i * 100d / totalFicherosEnviados, 0))));

                    // In the entry added next, pathDestino is the file's folder with every
                    // occurrence of Path removed and '/' turned into '\'. For Path "C:\pkg" and
                    // file "C:\pkg\bin\a.dll" it is "\bin", and a file directly in Path gets "".
                    // Every entry is marked obligatorio, and with calculateHash false the file is
                    // not read for a hash.
                    i += 1;
                    // Guardar los datos en la BBDD
                    l_entornoInstalacion.Add(new EntornoInstalacionModel() { producto = producto, pathServidor = @in.FullName, fichero = @in.Name, pathDestino = @in.DirectoryName.Replace(Path, "").Replace('/', '\\'), obligatorio = true, hashMD5 = Conversions.ToString(calculateHash ? GetMD5HashFromFile(@in.FullName) : null), version = FileVersionInfo.GetVersionInfo(@in.FullName).FileVersion });
                }

                // The delete runs before the insert so the table ends up holding only this scan's
                // files for the product; the list is returned whether or not it was saved.
                if (saveToBBDD)
                {
                    d_ficheros.deleteTableFicheros(new EntornoInstalacionModel() { producto = producto });
                    d_ficheros.insertTableFicheros(l_entornoInstalacion);
                }
                return l_entornoInstalacion;
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
      /// Función para determinar si una carpeta pertenece a una de las carpetas excluidas
      /// </summary>
      /// <param name="directoryName">Nombre de la carpeta ó Directorio que se esta recorriendo</param>
      /// <param name="fileExceptionList">Lista de ficheros en el directorio de excepción </param>
      /// <returns></returns>
        public bool findDirectory(string directoryName, List<FileInfo> fileExceptionList)
        {
            // Uses an exact, case-sensitive comparison of folder names; an empty list returns
            // false, and each call walks the whole list of excluded files.
            foreach (var fileException in fileExceptionList)
            {
                if (Operators.CompareString(fileException.DirectoryName, directoryName, false) == 0)
                    return true;
            }

            return false;
        }
        
        /// <summary>
        /// Returns the hash as a 32-character lowercase hex string typed as object;
        /// FileShare.ReadWrite lets it read files that other processes hold open for writing.
        /// </summary>
        public  static object GetMD5HashFromFile(string fileName)
        {
            var md5 = MD5.Create();
            var Sb = new StringBuilder();
            using (var stream = File.Open(fileName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
            {
                foreach (byte b in md5.ComputeHash(stream))
                    Sb.Append(b.ToString("x2").ToLower());
                return Sb.ToString();
            }
        }

        /// <summary>
    /// Función para la descarga del fichero
    /// </summary>
    /// <param name="o_entornoInstalacion">Path de donde tomaremos los datos</param>
    /// <returns></returns>
        public FileStream getFichero(EntornoInstalacionModel o_entornoInstalacion)
        {
            // The whole file is read once, then the stream is left open and set back to position
            // 0, so the caller reads from the start and must dispose it.
            try
            {
                var fs = File.Open(o_entornoInstalacion.pathServidor, FileMode.Open, FileAccess.Read, FileShare.ReadWrite);
                long nFileLen = fs.Length;
                var m_arrFile = new byte[(int)(nFileLen - 1 + 1)];
                fs.Read(m_arrFile, 0, (int)nFileLen);
                fs.Position = 0L;
                return fs;
            }
            catch (Exception)
            {
                throw;
            }
        }

        public delegate void ProgressUpdateEventHandler(string fichero, int percent);
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ProgressUpdateEventHandler ProgressUpdateEvent;

        /// <summary>
        /// Both accessors retry a compare-and-swap until the field still holds the delegate they
        /// started from, so concurrent subscribe and unsubscribe calls do not lose each other's
        /// changes.
        /// </summary>
        public event ProgressUpdateEventHandler ProgressUpdate
        {
            add
            {
                ProgressUpdateEventHandler progressUpdateEvent = ProgressUpdateEvent;
                ProgressUpdateEventHandler previousDelegate;
                do
                {
                    previousDelegate = progressUpdateEvent;
                    var combinedDelegate = (ProgressUpdateEventHandler)Delegate.Combine(previousDelegate, value);
                    progressUpdateEvent = System.Threading.Interlocked.CompareExchange(ref ProgressUpdateEvent, combinedDelegate, previousDelegate);
                }
                while (progressUpdateEvent != previousDelegate);
            }

            remove
            {
                ProgressUpdateEventHandler progressUpdateEvent = ProgressUpdateEvent;
                ProgressUpdateEventHandler previousDelegate;
                do
                {
                    previousDelegate = progressUpdateEvent;
                    var combinedDelegate = (ProgressUpdateEventHandler)Delegate.Remove(previousDelegate, value);
                    progressUpdateEvent = System.Threading.Interlocked.CompareExchange(ref ProgressUpdateEvent, combinedDelegate, previousDelegate);
                }
                while (progressUpdateEvent != previousDelegate);
            }
        }
    }
}
