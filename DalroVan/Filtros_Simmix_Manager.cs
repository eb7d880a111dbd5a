/*
 * Exposes the filter option lookup through a lazily created shared instance that forwards to one
 * static Filtros_Simmix_DAO.
 */
using System.Data;

namespace DalroVan
{
    public class Filtros_Simmix_Manager
    {
        private static Filtros_Simmix_DAO d_filtrosSimmix;

        private static Filtros_Simmix_Manager FInstance = null;

        /// <summary>
        /// Typed as object, so callers cast it; the DAO is created only here, so Instance must be
        /// read before getFiltrosSimmix is called.
        /// </summary>
        public static object Instance
        {
            get
            {
                if (FInstance == null)
                {
                    FInstance = new Filtros_Simmix_Manager();
                    d_filtrosSimmix = new Filtros_Simmix_DAO();
                }
                return FInstance;
            }
        }

        public DataSet getFiltrosSimmix()
        {
            try
            {
                return d_filtrosSimmix.getFiltrosSimmix();
            }
            catch (System.Exception ex)
            {
                throw;
            }
        }

    }
}
