/*
 * Carries the seven filter selections for a fleet query as lists of strings, one per dimension,
 * which Parque_DAO turns into SQL IN lists. Each list is read whenever a query is built, so all
 * seven must be set before use, even if some are empty.
 */
using System.Collections.Generic;

namespace DalroVan
{
    public class FiltrosParque_Model
    {
		private List<string> _Provincias;
		private List<string> _AñoParque;
		private List<string> _Modelos;
		private List<string> _Canales;
		private List<string> _Fuel;
		private List<string> _Transferido;
		private List<string> _GrisPropio;
        /// <summary>
        /// Leaves every list null; assign all seven properties before passing the object to a query
        /// method.
        /// </summary>
        public FiltrosParque_Model()
        {
        }
        
        /// <summary>
        /// Stores the list references as given, so later changes to a caller's list show up in this
        /// object.
        /// </summary>
        public FiltrosParque_Model(List<string> Provincias,List<string> AñoParque,List<string> Modelos,List<string> Canales,List<string> Fuel,List<string> Transferido,List<string> GrisPropio)
        {
			_Provincias = Provincias;
			_AñoParque = AñoParque;
			_Modelos = Modelos;
			_Canales = Canales;
			_Fuel = Fuel;
			_Transferido = Transferido;
			_GrisPropio = GrisPropio;
        }
        
        public List<string> Provincias
        {
            get { return _Provincias; }
            set { _Provincias = value; }
        }
        public List<string> AñoParque
        {
            get { return _AñoParque; }
            set { _AñoParque = value; }
        }
        public List<string> Modelos
        {
            get { return _Modelos; }
            set { _Modelos = value; }
        }
        public List<string> Canales
        {
            get { return _Canales; }
            set { _Canales = value; }
        }
        public List<string> Fuel
        {
            get { return _Fuel; }
            set { _Fuel = value; }
        }
        /// <summary>
        /// Parque_DAO rewrites the items Si, No and Reubicado here to S, N and R before querying.
        /// </summary>
        public List<string> Transferido
        {
            get { return _Transferido; }
            set { _Transferido = value; }
        }
        public List<string> GrisPropio
        {
            get { return _GrisPropio; }
            set { _GrisPropio = value; }
        }
    }
}
