using System;
using System.IO;
using System.Threading.Tasks;
using System.Windows.Forms;
using Instalador;
using Microsoft.VisualBasic;
using Xunit;

namespace APP_Launcher.Tests
{
    /// <summary>
    /// Install runs of ComprobarAplicacion against the WebApi host's Instalador routes (with the SQL Server
    /// stand-in behind it): the product's version and file list come from the database, each file from the
    /// server path that its row names.
    /// </summary>
    public class InstalacionTests : IDisposable
    {
        private const string APP = "SIMMIX_LAUNCHER_TEST";

        private class Sql : PELRAVEL_Base.SqlBase
        {
            public void Run(string sql, string[] names, object[] values) { executeNonQuery(sql, names, values); }
        }

        private static readonly Sql sql = new Sql();
        private readonly string producto = "P" + Guid.NewGuid().ToString("N").Substring(0, 8);
        private readonly string servidor, destino;

        public InstalacionTests()
        {
            servidor = Path.Combine(Path.GetTempPath(), producto + "-servidor");
            destino = Path.Combine(Path.GetTempPath(), producto);
            Directory.CreateDirectory(servidor);
            sql.Run("INSERT INTO [Instalador].[dbo].[VERSIONES] (APP, VERSION, VERSION_MINIMA) VALUES (@app, '1.2.0', '1.0.0')", new[] { "app" }, new object[] { producto });
        }

        public void Dispose()
        {
            foreach (var d in new[] { servidor, destino })
                if (Directory.Exists(d)) Directory.Delete(d, true);
        }

        private string FicheroEnServidor(string nombre, string contenido, string hashMD5 = null)
        {
            string ruta = Path.Combine(servidor, nombre);
            File.WriteAllText(ruta, contenido);
            sql.Run("INSERT INTO [Instalador].[dbo].[Ficheros] (Producto, PathServidor, Fichero, PathDestino, Obligatorio, HashMD5, Version) " +
                    "VALUES (@p, @ruta, @f, '\\bin', 'True', @md5, '1.2.0')",
                    new[] { "p", "ruta", "f", "md5" }, new object[] { producto, ruta, nombre, hashMD5 ?? (string)FicherosManager.GetMD5HashFromFile(ruta) });
            return ruta;
        }

        private string Comprobar()
        {
            GroupBox grp = null;
            // A failure shows a message box: give the run a time limit instead of waiting on it.
            var t = Task.Run(() => App_Launcher.ComprobarAplicacion(APP, producto, destino, ref grp));
            Assert.True(t.Wait(TimeSpan.FromSeconds(60)), "ComprobarAplicacion did not end");
            return t.Result;
        }

        [Fact]
        public void ComprobarAplicacionInstallsTheProductsFilesAndRemembersTheFolder()
        {
            FicheroEnServidor("Modulo.dll", "contenido del modulo");
            FicheroEnServidor("Datos.xml", "<datos/>");

            Assert.Equal("True", Comprobar());

            Assert.Equal("contenido del modulo", File.ReadAllText(Path.Combine(destino, "bin", "Modulo.dll")));
            Assert.Equal("<datos/>", File.ReadAllText(Path.Combine(destino, "bin", "Datos.xml")));
            Assert.False(Directory.Exists(Path.Combine(destino, "TEMP")));
            Assert.Equal(destino, Interaction.GetSetting(APP, producto, "Path", ""));
        }

        [Fact]
        public void ComprobarAplicacionInstallsTheModulesOfASubfolderAsThePublisherListsThem()
        {
            Directory.CreateDirectory(Path.Combine(servidor, "lib"));
            string extra = Path.Combine(servidor, "lib", "Extra.dll");
            File.Copy(typeof(FicherosManager).Assembly.Location, extra);
            // The module is still open for reading elsewhere while the publisher lists the package.
            using (File.Open(extra, FileMode.Open, FileAccess.Read, FileShare.Read))
                FicherosManager.Instance.DirectorioToDdBb(servidor, producto);

            Assert.Equal("True", Comprobar());

            Assert.True(File.Exists(Path.Combine(destino, "lib", "Extra.dll")));

            // The next run finds the installed module in its subfolder, up to date, and does not fetch it again
            // (the server's copy no longer matches its listed MD5, so fetching it would fail the run).
            File.WriteAllText(extra, "otro contenido");
            Assert.Equal("True", Comprobar());
        }

        [Fact]
        public void ComprobarAplicacionInstallsNothingWhenAFileDoesNotMatchItsMD5()
        {
            FicheroEnServidor("Modulo.dll", "contenido del modulo");
            FicheroEnServidor("Datos.xml", "<datos/>", hashMD5: "00000000000000000000000000000000");

            Assert.Equal("False", Comprobar());

            Assert.False(File.Exists(Path.Combine(destino, "bin", "Modulo.dll")));
            Assert.False(File.Exists(Path.Combine(destino, "TEMP", "bin", "Modulo.dll")));
            Assert.Equal("", Interaction.GetSetting(APP, producto, "Path", ""));
        }
    }
}
