/*
 * Reads and upserts rows of the Versiones table keyed by application name through the SqlBase
 * helpers, logging and rethrowing any failure.
 */
using System;
using PELRAVEL_Base;
using Microsoft.VisualBasic;
using System.Data;
using System.Data.SqlClient;

namespace Instalador
{
    internal class VersionesDao : SqlBase
    {
        private const string SELECT_VERSION = "SELECT VERSION, VERSION_MINIMA FROM [Instalador].[dbo].[VERSIONES] WHERE APP=@App";
        /// <summary>
        /// The MERGE updates an existing APP row or inserts a new one. A null VERSION_MINIMA keeps
        /// the stored minimum on update and falls back to VERSION on insert, so APP "X" with
        /// VERSION "2.0" and no minimum creates a row whose minimum is "2.0".
        /// </summary>
        private const string MERGE_VERSION = "MERGE [Instalador].[dbo].[Versiones] as target " + "USING(SELECT @APP, @VERSION, @VERSION_MINIMA) AS source ([APP], [VERSION], [VERSION_MINIMA]) " + "ON (target.[APP] = @APP) " + "WHEN MATCHED THEN    UPDATE SET [VERSION] = source.[VERSION], [VERSION_MINIMA] = ISNULL(source.[VERSION_MINIMA], target.[VERSION_MINIMA]) " + "WHEN NOT MATCHED THEN    INSERT ([APP], [VERSION], [VERSION_MINIMA]) VALUES (source.[APP], source.[VERSION], ISNULL(source.[VERSION_MINIMA], source.[VERSION]));";

        public VersionesDao() : base()
        {
        }

        public DataTable GetVersion(string o_str)
        {
            try
            {
                return getDataTable(SELECT_VERSION, new string[] { "APP" }, new object[] { o_str }, "Table", false, null);
            }
            catch (Exception ex)
            {
                LoggerHelper.Error(ex.Message);
                throw;
            }
        }


        /// <summary>
    /// Función para crear o guardar la versión
    /// </summary>
    /// <param name="versionInstance"> Instancia del modelo del Producto y su versión a guardar</param>
    /// <returns></returns>
        public int MergeVersion(VersionModel versionInstance)
        {
            try
            {
                // Returns the affected row count, which VersionesManager.GuardarVersion turns into
                // true when it is above zero.
                return executeNonQuery(MERGE_VERSION, new string[] { "APP", "VERSION", "VERSION_MINIMA" }, new object[] { versionInstance.APP, versionInstance.VERSION, versionInstance.VERSION_MINIMA }, null);
            }
            catch (Exception ex)
            {
                LoggerHelper.Error(ex.Message);
                throw;
            }
        }

    }
}
