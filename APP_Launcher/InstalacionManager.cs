using Instalador;
using PELRAVEL_Base;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Net;
using System.Windows.Forms;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;

namespace APP_Launcher
{
    public class InstalacionManager
    {
        // Campos
        private HttpManager httpManager;
        private static InstalacionManager EInstance = null;

        /// <summary>
        /// Constructor de la clase InstalacionManager.
        /// </summary>
        public InstalacionManager() => this.httpManager = new HttpManager();

        /// <summary>
        /// Propiedad que gestiona la instancia de la clase, implementando un patrón Singleton.
        /// </summary>
        /// <value>La instancia única de la clase InstalacionManager.</value>
        public static object Instance
        {
            get
            {
                if (InstalacionManager.EInstance == null)
                    InstalacionManager.EInstance = new InstalacionManager();
                return InstalacionManager.EInstance;
            }
        }

        /// <summary>
        /// Obtiene la tabla de datos de ficheros de instalación desde el servidor.
        /// </summary>
        /// <param name="o_entornoInstalacion">El modelo EntornoInstalacionModel que contiene los datos del entorno de instalación.</param>
        /// <returns>La tabla de datos de ficheros de instalación.</returns>
        public DataTable getDataTableFicheros(EntornoInstalacionModel o_entornoInstalacion)
        {
            try
            {
                return this.httpManager.GetDataTable("Instalador/getTableFicheros", o_entornoInstalacion, true, new TimeSpan());
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Descarga un fichero de instalación desde el servidor si no existe o si es obligatorio descargarlo.
        /// </summary>
        /// <param name="o_entornoInstalacion">El modelo EntornoInstalacionModel que contiene los datos del entorno de instalación.</param>
        /// <returns>Verdadero si el fichero se ha descargado o ya existe, falso si ha ocurrido un error.</returns>
        private bool descargaFicheros(EntornoInstalacionModel o_entornoInstalacion)
        {
            try
            {
                if (!Directory.Exists(o_entornoInstalacion.pathLocalyPathDestino))
                    Directory.CreateDirectory(o_entornoInstalacion.pathLocalyPathDestino);
                
                if (o_entornoInstalacion.obligatorio)
                {
                    if (File.Exists(o_entornoInstalacion.pathLocalPathDestinoyFichero))
                        File.Delete(o_entornoInstalacion.pathLocalPathDestinoyFichero);
                    this.descargarYgrabarFichero(o_entornoInstalacion);
                }
                else if (!File.Exists(o_entornoInstalacion.pathLocalPathDestinoyFichero))
                    this.descargarYgrabarFichero(o_entornoInstalacion);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return true;
        }

        /// <summary>
        /// Descarga un fichero de instalación desde el servidor y lo guarda en la ruta local especificada.
        /// </summary>
        /// <param name="o_entornoInstalacion">El modelo EntornoInstalacionModel que contiene los datos del entorno de instalación.</param>
        private void descargarYgrabarFichero(EntornoInstalacionModel o_entornoInstalacion)
        {
            try
            {
                var o_ms = this.httpManager.GetStream("Instalador/getFichero", new EntornoInstalacionModel()
                {
                    pathServidor = o_entornoInstalacion.pathServidor
                }, true, new TimeSpan());
                var o_fs = new System.IO.FileStream(o_entornoInstalacion.pathLocalPathDestinoyFichero, FileMode.OpenOrCreate, FileAccess.Write);

                o_ms.Position = 0L;
                o_ms.CopyTo(o_fs);
                o_fs.Close();
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Crea un acceso directo en la ruta especificada.
        /// </summary>
        /// <param name="TargetPath">Ruta del programa al que apunta el acceso directo.</param>
        /// <param name="ShortCutPath">Ruta donde se crea el acceso directo.</param>
        /// <param name="ShortCutName">Nombre del acceso directo.</param>
        public void crearAccesoDirecto(string TargetPath, string ShortCutPath, string ShortCutName)
        {
            try
            {
                var shell = RuntimeHelpers.GetObjectValue(Interaction.CreateObject("WScript.Shell", ""));
                var shortcut = RuntimeHelpers.GetObjectValue(NewLateBinding.LateGet(shell, null, "CreateShortcut", new object[1] { $"{ShortCutPath}\\{ShortCutName}.lnk" }, null, null, null));

                NewLateBinding.LateSet(shortcut, null, "TargetPath", new object[1] { TargetPath }, null, null);
                NewLateBinding.LateSet(shortcut, null, "IconLocation", new object[1] { TargetPath + ", 0" }, null, null);
                NewLateBinding.LateSet(shortcut, null, "WindowStyle", new object[1] { 1 }, null, null);

                NewLateBinding.LateCall(shortcut, null, "Save", new object[0] { }, null, null, null, true);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Descarga y guarda los ficheros de instalación.
        /// </summary>
        /// <param name="o_entornoInstalacion">El modelo EntornoInstalacionModel que contiene los datos del entorno de instalación.</param>
        /// <param name="grpProgress">El control de grupo para mostrar el progreso de la descarga.</param>
        /// <param name="btnInstall">El control de etiqueta para el botón de instalación.</param>
        /// <param name="btnProxy">El control de etiqueta para el botón de proxy.</param>
        /// <returns>Verdadero si se descargan y guardan todos los ficheros de instalación correctamente, falso si hay algún error.</returns>

        public bool descargarYGrabarFicheros(EntornoInstalacionModel o_entornoInstalacion, [Optional, DefaultParameterValue(null)] ref GroupBox grpProgress, [Optional, DefaultParameterValue(null)] ref Label btnInstall, [Optional, DefaultParameterValue(null)] ref Label btnProxy)
        {
            var o_progMessage = new System.Windows.Forms.Form();

            try
            {
                var dataTableFicheros = this.getDataTableFicheros(o_entornoInstalacion);
                var index = 1;
                var count = dataTableFicheros.Rows.Count;
                var folderPath = o_entornoInstalacion.pathLocal;
                var tempPath = $"{folderPath}\\TEMP";
                var list = new List<EntornoInstalacionModel>();

                // muestro la progressChart mientras se descargan los ficheros
                if (grpProgress != null)
                {
                    o_progMessage.FormBorderStyle = FormBorderStyle.None;
                    o_progMessage.TopLevel = false;
                    
                    grpProgress.Controls.Add(o_progMessage);
                    if (btnInstall != null) btnInstall.Visible = false;
                    if (btnProxy != null) btnProxy.Visible = false;
                    grpProgress.Visible = true;
                    
                    startProgressChart.mostrarProgressChartWithP(ref o_progMessage, 0, null, 75, 0, 10, true, null);
                }
                else
                    startProgressChart.mostrarProgressChartWithP(ref o_progMessage, 0, null, 75, 300, 10, true, $"Descargando {o_entornoInstalacion.producto}");
                
                // creo carpeta y subcarpeta si no existen
                if (!Directory.Exists(folderPath)) 
                    Directory.CreateDirectory(folderPath);

                if (!Directory.Exists(tempPath))
                    Directory.CreateDirectory(tempPath);

                foreach (DataRow row in dataTableFicheros.Rows)
                {
                    // recupero datos del model devuelto
                    o_entornoInstalacion.fichero = Conversions.ToString(row["Fichero"]);
                    o_entornoInstalacion.pathDestino = Conversions.ToString(row["PathDestino"]);
                    o_entornoInstalacion.pathLocalyPathDestino = $"{o_entornoInstalacion.pathLocal}\\TEMP{o_entornoInstalacion.pathDestino}\\";
                    o_entornoInstalacion.pathLocalPathDestinoyFichero = $"{o_entornoInstalacion.pathLocalyPathDestino}{o_entornoInstalacion.fichero}";
                    if (!EstaDentroDe(o_entornoInstalacion.pathLocalyPathDestino, tempPath)
                        || !EstaDentroDe(o_entornoInstalacion.pathLocalPathDestinoyFichero, tempPath)
                        || !EstaDentroDe(o_entornoInstalacion.pathLocalyPathDestino.Replace("TEMP\\", ""), folderPath)
                        || !EstaDentroDe(o_entornoInstalacion.pathLocalPathDestinoyFichero.Replace("TEMP\\", string.Empty), folderPath))
                        throw new InvalidDataException($"La ruta de destino del fichero {o_entornoInstalacion.fichero} no es válida.");
                    o_entornoInstalacion.pathServidor = Conversions.ToString(row["PathServidor"]);
                    o_entornoInstalacion.obligatorio = Conversions.ToBoolean(row["Obligatorio"]);
                    o_entornoInstalacion.version = Conversions.ToString(row["Version"]);
                    o_entornoInstalacion.hashMD5 = Conversions.ToString(row["HashMD5"]);
                    
                    // actualizo barra progressChart
                    if (grpProgress != null)
                    {
                        startProgressChart.valorProgressChartWithP(ref o_progMessage, checked((int)Math.Round(Math.Round((double)(index * 100) / (double)count, 0))), null);
                        ++index;
                    }
                    else
                    {
                        startProgressChart.valorProgressChartWithP(ref o_progMessage, checked((int)Math.Round(Math.Round((double)(index * 100) / (double)count, 0))), o_entornoInstalacion.fichero);
                        ++index;
                    }
                    
                    // compruebo si hay nueva versión del fichero
                    if (this.hayNuevaVersion(o_entornoInstalacion))
                    {
                        // descarga fichero
                        this.descargaFicheros(o_entornoInstalacion);
                        list.Add(o_entornoInstalacion.Clone());
                        
                        // comprueba hash
                        var hashDescargado = Conversions.ToString(FicherosManager.GetMD5HashFromFile(o_entornoInstalacion.pathLocalPathDestinoyFichero));

                        if (hashDescargado != o_entornoInstalacion.hashMD5)
                        {
                            foreach (var entornoInstalacionModel in list)
                            {
                                if (File.Exists(entornoInstalacionModel.pathLocalPathDestinoyFichero))
                                    File.Delete(entornoInstalacionModel.pathLocalPathDestinoyFichero);
                            }
                            return false;
                        }
                    }
                }

                // si se ha descargado todo, copia de temp a directorio padre
                foreach (var entornoInstalacionModel in list)
                {
                    if (File.Exists(entornoInstalacionModel.pathLocalPathDestinoyFichero))
                    {
                        if (!Directory.Exists(entornoInstalacionModel.pathLocalyPathDestino.Replace("TEMP\\", "")))
                            Directory.CreateDirectory(entornoInstalacionModel.pathLocalyPathDestino.Replace("TEMP\\", ""));

                        File.Copy(entornoInstalacionModel.pathLocalPathDestinoyFichero, entornoInstalacionModel.pathLocalPathDestinoyFichero.Replace("TEMP\\", string.Empty), true);

                        File.Delete(entornoInstalacionModel.pathLocalPathDestinoyFichero);
                    }
                }

                // elimino la carpeta temporal
                try
                {
                    Directory.Delete(tempPath, true);
                }
                catch (Exception ex)
                {
                    throw ex;
                }

                return true;

            }
            catch (Exception ex)
            {
                throw ex;
            }

            finally
            {
                // oculto la progressChart
                if (grpProgress != null)
                {
                    if (grpProgress.Controls.Count > 0)
                        grpProgress.Controls.RemoveAt(0);
                    grpProgress.Visible = false;
                }
                else
                    startProgressChart.ocultarProgressChart(ref o_progMessage);
            }
        }

        /// <summary>
        /// Indica si la ruta indicada queda dentro de la carpeta base.
        /// </summary>
        private static bool EstaDentroDe(string ruta, string carpetaBase)
        {
            var baseCompleta = Path.GetFullPath(carpetaBase).TrimEnd('\\', Path.DirectorySeparatorChar) + Path.DirectorySeparatorChar;
            return Path.GetFullPath(ruta).StartsWith(baseCompleta, StringComparison.OrdinalIgnoreCase);
        }

        /// <summary>
        /// Comprueba si hay una nueva versión disponible para el fichero.
        /// </summary>
        /// <param name="o_entornoInstalacion">El modelo EntornoInstalacionModel que contiene los datos del entorno de instalación.</param>
        /// <returns>Verdadero si hay una nueva versión disponible, falso si no hay ninguna nueva versión.</returns>
        private bool hayNuevaVersion(EntornoInstalacionModel o_entornoInstalacion)
        {
            var fileName = o_entornoInstalacion.pathLocalPathDestinoyFichero.Replace("TEMP\\", string.Empty);

            if (!File.Exists(fileName))
                return true;
            var fileVersion = FileVersionInfo.GetVersionInfo(fileName).FileVersion;
            Version versionLocal, versionServidor;
            if (Version.TryParse(fileVersion, out versionLocal) && Version.TryParse(o_entornoInstalacion.version, out versionServidor))
                return versionLocal < versionServidor;
            return Operators.CompareString(fileVersion, o_entornoInstalacion.version, false) < 0;
        }

        /// <summary>
        /// Obtiene las versiones de la aplicación desde el servidor.
        /// </summary>
        /// <param name="producto">El nombre del producto.</param>
        /// <param name="version_actual">La versión actual de la aplicación.</param>
        /// <param name="version_minima">La versión mínima requerida de la aplicación.</param>

        public void ObtenerVersiones(string producto, ref string version_actual, ref string version_minima)
        {
            try
            {
                var dataTable = this.httpManager.GetDataTable("Instalador/getVersion", new { producto = producto }, true, new TimeSpan());

                if (dataTable != null && dataTable.Rows.Count > 0)
                {
                    var row = dataTable.Rows[0];

                    version_actual = row["VERSION"].ToString();
                    version_minima = row["VERSION_MINIMA"].ToString();
                }
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Verifica si hay una conexión a Internet.
        /// </summary>
        /// <returns>True si hay una conexión a Internet, False si no.</returns>
        public bool CheckForInternetConnection()
        {
            try
            {
                using (var client = new WebClient())
                {
                    client.Proxy = Declaraciones.proxy.IwebProxy; // Asigna la propiedad Proxy local de la aplicación.

                    using (client.OpenRead(Configuracion.Valor("ServidorActualizaciones", "http://www.update-server.example")))
                        return true;
                }
            }
            catch
            {
                return false;
            }
        }
    }
}
