using System;
using System.Collections.Generic;
using System.Diagnostics;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.IO;
using System.Net.NetworkInformation;
using PELRAVEL_Base;
using PlugIn_Interfaces;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Security.Cryptography;
using System.Windows.Forms;
using Instalador;

namespace APP_Launcher
{
    /// <summary>
    /// Representa la clase APP_Launcher.
    /// </summary>
    public sealed class App_Launcher
    {
        // Instancias de modelos y managers
        private static EntornoInstalacionModel o_entornoInstalacion = new EntornoInstalacionModel();
        private static InstalacionManager m_instalacion = (InstalacionManager)InstalacionManager.Instance;
        private static FicherosManager m_ficheros = FicherosManager.Instance;

        /// <summary>
        /// Comprueba si una aplicación está instalada y su versión.
        /// </summary>
        /// <param name="nombreAplicacion">El nombre de la aplicación.</param>
        /// <param name="aplicacionAInstalar">La aplicación a instalar.</param>
        /// <param name="instPath">La ruta de instalación.</param>
        /// <param name="grpProgess">El control GroupBox opcional para mostrar el progreso.</param>
        /// <returns>True si la comprobación ha sido exitosa, False si no.</returns>
        public static string ComprobarAplicacion(string nombreAplicacion, string aplicacionAInstalar, string instPath, [Optional, DefaultParameterValue(null)] ref GroupBox grpProgess)
        {
            try
            {
                string version_actual = string.Empty;
                string version_minima = string.Empty;
                
                // Recupera la instalación actual
                RecuperarInstalacionActual(ref nombreAplicacion, ref aplicacionAInstalar);
                
                // Comprueba la conexión a internet
                if (m_instalacion.CheckForInternetConnection())
                {
                    // Obtiene versiones actual y mínima del producto
                    m_instalacion.ObtenerVersiones(o_entornoInstalacion.producto, ref version_actual, ref version_minima);
                    
                    // Comprueba si existe una versión nueva de la aplicación y la instala en caso de que sea necesario
                    if (!string.IsNullOrEmpty(version_actual))
                    {
                        if (comparaVersiones(o_entornoInstalacion.version, version_actual) || o_entornoInstalacion.pathLocal == "NoSeHaInstalado")
                            return Instalar(nombreAplicacion, aplicacionAInstalar, instPath, ref grpProgess).ToString();
                    }
                }
                else
                {
                    MessageBox.Show(
                        "No se ha podido conectar a nuestro servidor.\r\nPor favor revise su configuración de Proxy.",
                        "Atención", MessageBoxButtons.OK);
                }

                return true.ToString();
            }
            catch (Exception ex)
            {
                MessageBox.Show($"No se ha podido comprobar la existencia de una nueva versión.\r\nPor favor revise su configuración de Proxy.\r\n{ex.Message}", "Atención", MessageBoxButtons.OK);
                throw;
            }
        }

        public static bool comparaVersiones(string version1, string version2)
        {
            if (string.IsNullOrEmpty(version1) || string.IsNullOrEmpty(version2))
            {
                return false;
            }
            else
            {
                string[] version1Strings = version1.Split('.');
                string[] version2Strings = version2.Split('.');

                for (int i = 0; i <= Math.Min(version1Strings.Length, version2Strings.Length) - 1; i++)
                {
                    if (int.Parse(version1Strings[i]) < int.Parse(version2Strings[i]))
                        return true;
                    if (int.Parse(version1Strings[i]) > int.Parse(version2Strings[i]))
                        return false;
                }
            }

            return false;
        }

        /// <summary>
        /// Recupera la instalación actual de la aplicación.
        /// </summary>
        /// <param name="nombreAplicacion">El nombre de la aplicación.</param>
        /// <param name="aplicacionAInstalar">La aplicación a instalar.</param>
        public static void RecuperarInstalacionActual(ref string nombreAplicacion, ref string aplicacionAInstalar)
        {
            o_entornoInstalacion.producto = aplicacionAInstalar;
            o_entornoInstalacion.pathLocal = Interaction.GetSetting(nombreAplicacion, o_entornoInstalacion.producto, "Path", "NoSeHaInstalado");
            var fullPath = $"{o_entornoInstalacion.pathLocal}\\{string.Format("{0}.exe", o_entornoInstalacion.producto)}";

            if (o_entornoInstalacion.pathLocal != "NoSeHaInstalado")
            {
                if (!File.Exists(fullPath))
                {
                    o_entornoInstalacion.pathLocal = "NoSeHaInstalado";
                }
                else
                {
                    o_entornoInstalacion.version = FileVersionInfo.GetVersionInfo(fullPath).FileVersion;
                }
            }
        }

        /// <summary>
        /// Instala la aplicación.
        /// </summary>
        /// <param name="nombreAplicacion">El nombre de la aplicación.</param>
        /// <param name="aplicacionAInstalar">La aplicación a instalar.</param>
        /// <param name="instPath">La ruta de instalación.</param>
        /// <param name="grpProgress">El control GroupBox opcional para mostrar el progreso.</param>
        /// <returns>True si la instalación ha sido exitosa, False si no.</returns>
        private static bool Instalar(string nombreAplicacion, string aplicacionAInstalar, string instPath, [Optional, DefaultParameterValue(null)] ref GroupBox grpProgress)
        {
            try
            {
                o_entornoInstalacion.pathLocal = instPath;
                Label btnInstall = null;
                Label btnProxy = null;
                if (m_instalacion.descargarYGrabarFicheros(o_entornoInstalacion, ref grpProgress, ref btnInstall, ref btnProxy))
                    // Guarda la ruta de instalación en el registro
                    Interaction.SaveSetting(nombreAplicacion, o_entornoInstalacion.producto, "Path", o_entornoInstalacion.pathLocal);
                else
                    return false;
                return true;
            }
            catch (Exception ex)
            {
                MessageBox.Show($"No se ha podido instalar la nueva versión: {ex.Message}", "Atención", MessageBoxButtons.OK);
                return false;
            }
        }

        /// <summary>
        /// Lanza una aplicación plugin.
        /// </summary>
        /// <param name="app_name">El nombre de la aplicación.</param>
        /// <param name="plugin_name">El nombre del plugin.</param>
        /// <param name="obj">Objeto opcional para usar en el plugin.</param>
        /// <returns>True si se lanza correctamente.</returns>
        public static bool LaunchAPP(string app_name, string plugin_name, object obj = null)
        {
            try
            {
                var instPlugIns = new Dictionary<string, IPlugIn>();

                // Obtiene todos los plugins a partir de app_name.
                var inputPlugins = PluginLoader.LoadPlugin(app_name);
                if (inputPlugins == null)
                    return false;

                IPlugIn oPlugin = null;
                foreach (var plugIn in inputPlugins)
                {
                    instPlugIns.Add(plugIn.Name, plugIn);

                    if (plugin_name == plugIn.Name)
                        oPlugin = instPlugIns[plugin_name];
                }

                // Si existe el plugin se usa.
                if (oPlugin != null)
                {
                    oPlugin.usaDll(obj);
                    return true;
                }

                return false;
            }
            catch (Exception ex)
            {
                throw new LaunchException(ex.Message);
            }
        }
    }

    /// <summary>
    /// Representa una excepción que se lanza cuando ocurre un error durante el proceso de lanzamiento.
    /// </summary>
    public class LaunchException : SystemException
    {
        /// <summary>
        /// Inicializa una nueva instancia de la clase <see cref="LaunchException"/> con un mensaje de error específico.
        /// </summary>
        /// <param name="message">El mensaje de error que describe la causa de la excepción.</param>
        public LaunchException(string message)
            : base(message)
        {
        }
    }

    /// <summary>
    /// Representa una excepción que se lanza cuando ocurre un error durante el proceso de lanzamiento.
    /// </summary>
    public class LaunchResponse : SystemException
    {
        /// <summary>
        /// Inicializa una nueva instancia de la clase <see cref="LaunchResponse"/> con un mensaje de error específico.
        /// </summary>
        /// <param name="message">El mensaje de error que describe la causa de la excepción.</param>
        public LaunchResponse(string message)
            : base(message)
        {
        }
    }
}
