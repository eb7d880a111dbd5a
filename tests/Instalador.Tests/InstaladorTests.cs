/*
 * Runs the Instalador version and file lookups against the Instalador database, and checks how a
 * client reads back its installed version. Each test inserts rows keyed by a fresh random product
 * name, so rows left by earlier runs never match and the tables are not cleaned up. The file test
 * uses a temp file. The install test writes a per-user setting and a temp folder, and removes both
 * in finally blocks.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Microsoft.VisualBasic;
using Xunit;

namespace Instalador.Tests
{
    /// <summary>The Instalador routes' jobs (getVersion, getTableFicheros, getFichero) against the SQL Server stand-in, and the clients' RecuperarInstalacionActual.</summary>
    public class InstaladorTests
    {
        /// <summary>
        /// Exposes the protected executeNonQuery of SqlBase so tests can insert rows with
        /// parameters given as parallel name and value arrays.
        /// </summary>
        private class Sql : PELRAVEL_Base.SqlBase
        {
            public void Run(string sql, string[] names, object[] values) { executeNonQuery(sql, names, values); }
        }

        private static readonly Sql sql = new Sql();

        /// <summary>
        /// Gives "P" plus the first 8 hex digits of a new GUID, a 9-character key such as
        /// P3f9a01bc.
        /// </summary>
        private static string Producto() { return "P" + Guid.NewGuid().ToString("N").Substring(0, 8); }

        [Fact]
        public void GetVersion_DevuelveLaVersionYLaMinimaDeLaAplicacion()
        {
            string app = Producto();
            sql.Run("INSERT INTO [Instalador].[dbo].[VERSIONES] (APP, VERSION, VERSION_MINIMA) VALUES (@app, '2.3.1', '2.0')", new[] { "app" }, new object[] { app });

            DataTable dt = VersionesManager.Instance.getVersion(app);

            Assert.Equal(1, dt.Rows.Count);
            Assert.Equal("2.3.1", dt.Rows[0]["VERSION"]);
            Assert.Equal("2.0", dt.Rows[0]["VERSION_MINIMA"]);
            // A product with no row must give an empty table rather than null or an error.
            Assert.Equal(0, VersionesManager.Instance.getVersion(Producto()).Rows.Count);
        }

        [Fact]
        public void GetTableFicheros_SoloLosFicherosDelProducto()
        {
            string producto = Producto(), otro = Producto();
            // Two rows belong to producto and one to otro, so the filter must return exactly two.
            foreach (var p in new[] { producto, producto, otro })
                sql.Run("INSERT INTO [Instalador].[dbo].[Ficheros] (Producto, PathServidor, Fichero, PathDestino, Obligatorio, HashMD5, Version) " +
                        "VALUES (@p, '\\\\srv\\pkg\\a.dll', @f, '\\bin', 'True', 'ABC', '1.0')", new[] { "p", "f" }, new object[] { p, p + ".dll" });

            DataTable dt = FicherosManager.Instance.getTableFicheros(new EntornoInstalacionModel { producto = producto });

            Assert.Equal(2, dt.Rows.Count);
            // Both column order and column names are part of the expected result.
            Assert.Equal(new[] { "PathServidor", "Fichero", "PathDestino", "Obligatorio", "HashMD5", "Version" }, dt.Columns.Cast<DataColumn>().Select(c => c.ColumnName).ToArray());
            Assert.All(dt.Rows.Cast<DataRow>(), r => Assert.Equal(producto + ".dll", r["Fichero"]));
        }

        [Fact]
        public void GetFichero_AbreElFicheroDelServidorDesdeElPrincipio()
        {
            string ruta = Path.GetTempFileName();
            File.WriteAllText(ruta, "contenido");
            try
            {
                // Reading to the end must return the whole text, which shows the stream is
                // positioned at offset 0.
                using (var fs = FicherosManager.Instance.getFichero(new EntornoInstalacionModel { pathServidor = ruta }))
                using (var r = new StreamReader(fs))
                    Assert.Equal("contenido", r.ReadToEnd());
            }
            finally { File.Delete(ruta); }
        }

        [Fact]
        public void RecuperarInstalacionActual_LeeLaVersionDelEjecutableQueElLanzadorInstalo()
        {
            // The launcher (APP_Launcher) saves the install folder without a closing separator and runs <folder>\<producto>.exe.
            string producto = Producto();
            string carpeta = Path.Combine(Path.GetTempPath(), producto);
            Directory.CreateDirectory(carpeta);
            // Any file carrying version info serves as the installed executable, so this assembly
            // is copied under the product name.
            string exe = typeof(VersionesManager).Assembly.Location;
            File.Copy(exe, Path.Combine(carpeta, producto + ".exe"));
            // Interaction.SaveSetting stores the value under the current user's Visual Basic
            // settings registry key, by application name, section and key.
            Interaction.SaveSetting("SIMMIX_LAUNCHER_TEST", producto, "Path", carpeta);
            try
            {
                var entorno = new EntornoInstalacionModel();
                VersionesManager.Instance.RecuperarInstalacionActual(ref entorno, producto, "SIMMIX_LAUNCHER_TEST");

                Assert.Equal(carpeta, entorno.pathLocal);
                Assert.Equal(FileVersionInfo.GetVersionInfo(exe).FileVersion, entorno.version);

                var sinInstalar = new EntornoInstalacionModel();
                // A product with no saved setting must leave the NoSeHaInstalado marker in
                // pathLocal.
                VersionesManager.Instance.RecuperarInstalacionActual(ref sinInstalar, Producto(), "SIMMIX_LAUNCHER_TEST");
                Assert.Equal("NoSeHaInstalado", sinInstalar.pathLocal);
            }
            finally
            {
                Interaction.DeleteSetting("SIMMIX_LAUNCHER_TEST", producto);
                // The recursive delete also removes the copied executable inside the folder.
                Directory.Delete(carpeta, true);
            }
        }
    }
}
