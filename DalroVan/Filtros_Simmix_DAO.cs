/*
 * Reads the option lists for the fleet filters from one lookup table in a single round trip,
 * returning them as a DataSet through the base class's getDataSet.
 */
using System.Data;
using System.Data.SqlClient;

namespace DalroVan
{
    public class Filtros_Simmix_DAO : PELRAVEL_Base.SqlBase
    {
        //CONSTANTES SQL
        //SELECTS
        const string SELECT_FILTROS_SIMMIX = @"
            SELECT Filtro,
                   Items
            FROM DALROVAN.dbo.Filtros_Simmix
            WHERE filtro = 'Provincia'
            ORDER BY 2

            SELECT Filtro,
                   Items
            FROM DALROVAN.dbo.Filtros_Simmix
            WHERE filtro = 'Año Parque'
            ORDER BY 2 DESC

            SELECT Filtro,
                   Items
            FROM DALROVAN.dbo.Filtros_Simmix
            WHERE filtro = 'Modelo'
            ORDER BY 2

            SELECT Filtro,
                   Items
            FROM DALROVAN.dbo.Filtros_Simmix
            WHERE filtro = 'Canal'
            ORDER BY 2

            SELECT Filtro,
                   Items
            FROM DALROVAN.dbo.Filtros_Simmix
            WHERE filtro = 'Fuel'
            ORDER BY 2

            SELECT Filtro,
                   Items
            FROM DALROVAN.dbo.Filtros_Simmix
            WHERE filtro = 'Gris/Propio'
            ORDER BY 2

            SELECT Filtro,
                   Items
            FROM DALROVAN.dbo.Filtros_Simmix
            WHERE filtro = 'Transferido'
            ORDER BY 2";

        /// <summary>
        /// The batch holds seven SELECTs, so result sets come back in this fixed order: Provincia,
        /// Año Parque, Modelo, Canal, Fuel, Gris/Propio, Transferido, with Transferido last, unlike
        /// the model's property order. Each is sorted by Items, years newest first.
        /// </summary>
        internal DataSet getFiltrosSimmix()
        {
            try
            {
                return getDataSet(SELECT_FILTROS_SIMMIX);
            }
            catch (System.Exception ex)
            {
                // Rethrows with the original stack trace.
                throw;
            }
        }
    }
}
