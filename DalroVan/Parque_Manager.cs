/*
 * Gives callers a lazily created shared entry point for the province and postal code fleet counts,
 * forwarding each filter model unchanged to one static Parque_DAO.
 */
using System.Data;

namespace DalroVan
{
    public class Parque_Manager
    {
        private static Parque_DAO d_parque;

        private static Parque_Manager FInstance = null;

        /// <summary>
        /// The DAO is created only on the first read of this property, so it must be read before
        /// either query method runs; callers cast the returned object.
        /// </summary>
        public static object Instance
        {
            get
            {
                if (FInstance == null)
                {
                    FInstance = new Parque_Manager();
                    d_parque = new Parque_DAO();
                }
                return FInstance;
            }
        }

        public DataTable getParqueProvincias(FiltrosParque_Model _o)
        {
            try
            {
                return d_parque.getParqueProvincias(_o);
            }
            catch (System.Exception ex)
            {
                throw;
            }
        }

        public DataTable getParqueCodPostal(FiltrosParque_Model _o)
        {
            try
            {
                return d_parque.getParqueCodPostal(_o);
            }
            catch (System.Exception ex)
            {
                throw;
            }
        }
    }
}
