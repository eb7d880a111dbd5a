using System;
using System.Data;
using Instalador;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Diagnostics;
using System.IO;
namespace Instalador
{
    /// <summary>
    /// Reads and saves product versions and finds the locally installed version.
    /// </summary>
    public class VersionesManager
    {
        private VersionesDao d_versiones;
        private static VersionesManager _Instance;

        public VersionesManager () : base()
        {
            d_versiones = new VersionesDao();
        }

        public static VersionesManager Instance
        {
            get
            {
                // Lazily created with no locking.
                if (_Instance is null)
                    _Instance = new VersionesManager();
                return _Instance;
            }
        }

        /// <summary>
    /// Función para recuperar la versión del programa indicado
    /// </summary>
    /// <param name="o_str">Nombre del Programa</param>
    /// <returns></returns>
        public DataTable getVersion(string o_str)
        {
            try
            {
                return d_versiones.GetVersion(o_str);
            }
            catch (Exception)
            {
                throw;
            }
        }


       /// <summary>
    /// Función para llamar a DAO para crear o guardar la versión
    /// </summary>
    /// <param name="versionInstance">Instancia del modelo del Producto y su versión a guardar </param>
    /// <returns></returns>
        public bool GuardarVersion(VersionModel versionInstance)
        {
            try
            {
                // True when the MERGE affected at least one row.
                return d_versiones.MergeVersion(versionInstance) > 0;
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
    /// Función para recuperar la instalación actual, en caso de que no exista la cadena 
    /// ''NoSeHaInstalado''
    /// </summary>
    /// <param name="o_entornoInstalacion">PathLocal</param>
    /// <param name="aplicacionAInstalar">Producto</param>
    /// <param name="nombreAplicacion">Nombre de la Aplicación</param>
        public void RecuperarInstalacionActual(ref EntornoInstalacionModel o_entornoInstalacion, string aplicacionAInstalar, string nombreAplicacion)
        {
            o_entornoInstalacion.producto = aplicacionAInstalar;
            // The install path is read from the Visual Basic registry settings under the
            // application name and product. The marker "NoSeHaInstalado" is returned when the
            // setting is missing.
            o_entornoInstalacion.pathLocal = Interaction.GetSetting(nombreAplicacion, o_entornoInstalacion.producto, "Path", "NoSeHaInstalado");

            // La version resultante es la del ejecutable
            string pathFuenteCompleta = string.Format("{0}\\{1}", o_entornoInstalacion.pathLocal, string.Format("{0}.exe", o_entornoInstalacion.producto));
            if (Operators.CompareString(o_entornoInstalacion.pathLocal, "NoSeHaInstalado", false) != 0)
            {
                // A recorded path whose executable is gone is treated as not installed. In that
                // case version keeps whatever value it had before.
                if (!File.Exists(pathFuenteCompleta))
                    o_entornoInstalacion.pathLocal = "NoSeHaInstalado";
                else
                {
                    o_entornoInstalacion.version = FileVersionInfo.GetVersionInfo(pathFuenteCompleta).FileVersion;
                }
            }
        }
    }
}
