/*
 * Counts fleet rows per province or per postal code, restricted by the selections in a
 * FiltrosParque_Model. Both queries carry a placeholder token after each filtered column;
 * crearSqlWhereConFiltrosParque swaps each token for an IN list built by crearListaIn, and the
 * finished text goes to the base class's getDataTable.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text.RegularExpressions;

namespace DalroVan
{
    public class Parque_DAO : PELRAVEL_Base.SqlBase
    {
        //CONSTANTES SQL
        //SELECTS
        const string SELECTPARQUE_PROVINCIAS = @"
            SELECT PRV AS IdProv,
                   COUNT(*) AS Parque
            FROM DALROVAN.dbo.PARQUE
            WHERE 
            AAPRQ @Edad
            AND MODELO @Modelo
            AND FUELTY @Fuel
            AND CANPRQ @Canal
            AND TRF @Transferido
            AND COUSAD @GrisPropio
            AND PROVINCIA @Provincia
            GROUP BY PRV";

        const string SELECTPARQUE_CODPOSTAL = @"
            SELECT CPOST,
                   COUNT(*) AS Parque
            FROM DALROVAN.dbo.PARQUE
            WHERE 
            AAPRQ @Edad
            AND MODELO @Modelo
            AND FUELTY @Fuel
            AND CANPRQ @Canal
            AND TRF @Transferido
            AND COUSAD @GrisPropio
            AND PROVINCIA @Provincia
            GROUP BY CPOST";

        internal DataTable getParqueProvincias(FiltrosParque_Model _o)
        {
            try
            {
                string query = crearSqlWhereConFiltrosParque(SELECTPARQUE_PROVINCIAS, _o);
                return getDataTable(query);
            }
            catch (System.Exception ex)
            {
                throw;
            }
        }

        internal DataTable getParqueCodPostal(FiltrosParque_Model _o)
        {
            try
            {
                string query = crearSqlWhereConFiltrosParque(SELECTPARQUE_CODPOSTAL, _o);
                return getDataTable(query);
            }
            catch (System.Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Each token appears once in both queries and the regex matches them by name, so a key
        /// added here needs a matching token in the SQL, and a token with no key is left in the
        /// text as is.
        /// </summary>
        private string crearSqlWhereConFiltrosParque(string sql, FiltrosParque_Model _o)
        {
            try
            {
                // Replace works on substrings, in the order shown: Si becomes S, No becomes N,
                // Reubicado becomes R; Gris becomes N and Propio becomes U.
                var valores = new Dictionary<string, string>
                {
                    { "@Edad", crearListaIn(_o.AñoParque) },
                    { "@Modelo", crearListaIn(_o.Modelos) },
                    { "@Fuel", crearListaIn(_o.Fuel) },
                    { "@Canal", crearListaIn(_o.Canales) },
                    { "@Transferido", crearListaIn(_o.Transferido, t => t.Replace("No", "N").Replace("Reubicado", "R").Replace("Si", "S")) },
                    { "@GrisPropio", crearListaIn(_o.GrisPropio, t => t.Replace("Gris", "N").Replace("Propio", "U")) },
                    { "@Provincia", crearListaIn(_o.Provincias) }
                };
                // All tokens are replaced in one pass, so inserted text is never scanned again.
                sql = Regex.Replace(sql, string.Join("|", valores.Keys), m => valores[m.Value]);

                return sql;
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Builds IN('a','b') from the items. A null item becomes empty text; an item already
        /// wrapped in single quotes is unwrapped and its doubled quotes halved, so 'O''Neil' and
        /// O'Neil both end as 'O''Neil'. The optional convertir maps the text before quotes are
        /// doubled again. An empty list gives IN(), and a null list makes Select throw
        /// ArgumentNullException.
        /// </summary>
        private static string crearListaIn(IEnumerable<string> valores, Func<string, string> convertir = null)
        {
            return string.Format("IN({0})", string.Join(",", valores.Select(v =>
            {
                string texto = v ?? string.Empty;
                if (texto.Length >= 2 && texto[0] == '\'' && texto[texto.Length - 1] == '\'')
                    texto = texto.Substring(1, texto.Length - 2).Replace("''", "'");
                if (convertir != null)
                    texto = convertir(texto);
                return "'" + texto.Replace("'", "''") + "'";
            })));
        }
    }
}
