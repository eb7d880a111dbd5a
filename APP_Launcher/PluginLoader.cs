using System;
using System.Collections.Generic;
using System.IO;
using System.Reflection;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System.Runtime.CompilerServices;
using PlugIn_Interfaces;

namespace APP_Launcher
{
    public sealed class PluginLoader
    {
        public static ICollection<PlugIn_Interfaces.IPlugIn> LoadPlugin(string dllPath)
        {
            try
            {
                if (File.Exists(dllPath))
                {
                    // Cargo el fichero en un Assembly.
                    Assembly assembly = Assembly.LoadFrom(dllPath);

                    // Consulto el tipo del interfaz y lo cargo para trabajar con él.

                    var interfaceType = typeof(PlugIn_Interfaces.IPlugIn);

                    // Creo la lista de tipos que implementan el interfaz.
                    var TypesList = new List<System.Type>();

                    // Busco todos los tipos del ensamblado que implementan el interfaz.
                    foreach (var Type in assembly.GetTypes())
                    {
                        if (Type.IsInterface | Type.IsAbstract)
                            continue;
                        else if ((Type.GetInterface(interfaceType.FullName) != null))
                            TypesList.Add(Type);
                    }

                    // Creo una lista en la que se guardará una instancia de cada tipo que implementa el interfaz.
                    var pluginCollection = new List<IPlugIn>(TypesList.Count);

                    foreach (var o_Type in TypesList)
                        pluginCollection.Add((IPlugIn)Activator.CreateInstance(o_Type));

                    // Devuelvo la lista.
                    return pluginCollection;
                }
                else
                    // Devuelvo null
                    return null;
            }
            catch (Exception ex)
            {
                throw;
            }
        }
    }
}
