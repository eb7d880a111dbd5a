/*
 * Reads, inserts and deletes rows of the Ficheros table for one product, passing values as named
 * parameters through the SqlBase helpers getDataTable and executeNonQuery. Each method logs the
 * exception message and rethrows with a bare throw, which keeps the original stack trace.
 * FicherosManager uses delete followed by insert to replace a product's file list.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using Instalador;
using PELRAVEL_Base;
using Microsoft.VisualBasic;
namespace Instalador
{
    public class FicherosDAO : SqlBase
    {
        private const string SELECT_FICHEROS = "SELECT PathServidor, Fichero, PathDestino, Obligatorio, HashMD5, Version FROM [Instalador].[dbo].[Ficheros] WHERE producto=@Producto";
        private const string INSERT_FICHEROS = "INSERT INTO [Instalador].[dbo].[Ficheros] (Producto, PathServidor, Fichero, PathDestino, Obligatorio, HashMD5, Version) Values (@Producto, @PathServidor, @Fichero, @PathDestino, @Obligatorio, @HashMD5, @Version)";
        private const string DELETE_FICHEROS = "DELETE [Instalador].[dbo].[Ficheros] WHERE producto=@Producto ";

        public FicherosDAO() : base()
        {
        }


        /// <summary>
        /// Only producto is read from the model and the other properties are ignored; the result
        /// holds PathServidor, Fichero, PathDestino, Obligatorio, HashMD5 and Version.
        /// </summary>
        public DataTable getTableFicheros(EntornoInstalacionModel o_entornoInstalacion)
        {
            try
            {
                return getDataTable(SELECT_FICHEROS, new string[] { "Producto" }, new object[] { o_entornoInstalacion.producto }, "Table", false, null); 
            }
            catch (Exception ex)
            {
                LoggerHelper.Error(ex.Message);
                throw;
            }
        }

        public int insertTableFicheros(List<EntornoInstalacionModel> l_entornoInstalacion)
        {
            int numFilasInsertadas = 0;
            try
            {
                // Makes one executeNonQuery call per model and sums the counts, so an empty list
                // returns 0 without touching the database; Obligatorio is sent as the text of the
                // bool, "True" or "False".
                foreach (EntornoInstalacionModel o_model in l_entornoInstalacion)
                    numFilasInsertadas = numFilasInsertadas + executeNonQuery(INSERT_FICHEROS, new string[] { "Producto", "PathServidor", "Fichero", "PathDestino", "Obligatorio", "HashMD5", "Version" }, new object[] { o_model.producto, o_model.pathServidor, o_model.fichero, o_model.pathDestino, Convert.ToString(o_model.obligatorio), o_model.hashMD5, o_model.version }, null);
                return numFilasInsertadas;
            }
            catch (Exception ex)
            {
                LoggerHelper.Error(ex.Message);
                throw;
            }
        }

        public int deleteTableFicheros(EntornoInstalacionModel o_entornoInstalacion)
        {
            try
            {
                // Removes every row of the product whatever its other columns hold, and returns
                // the affected row count.
                return executeNonQuery(DELETE_FICHEROS, new string[] { "Producto" }, new object[] { o_entornoInstalacion.producto }, null);
            }
            catch (Exception ex)
            {
                LoggerHelper.Error(ex.Message);
                throw;
            }
        }


    }
}
