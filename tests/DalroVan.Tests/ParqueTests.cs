/*
 * Checks the DalroVan fleet queries against rows inserted for each test. Each test tags its rows
 * with a random model or item prefix, so rows already in the shared tables are filtered out.
 * getParqueProvincias and getParqueCodPostal must count only the vehicles that pass every filter
 * list. getFiltrosSimmix must return seven tables in a fixed filter order, each sorted.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using Xunit;

namespace DalroVan.Tests
{
    /// <summary>The DalroVan routes' jobs (getParqueProvincias, getParqueCodPostal, getFiltrosSimmix) against the SQL Server stand-in.</summary>
    public class ParqueTests
    {
        /// <summary>
        /// Exposes SqlBase's executeNonQuery so the tests can seed tables; names and values pair up
        /// by position.
        /// </summary>
        private class Sql : PELRAVEL_Base.SqlBase
        {
            public void Run(string sql, string[] names, object[] values) { executeNonQuery(sql, names, values); }
        }

        private static readonly Sql sql = new Sql();

        // One vehicle of the fleet; the model name keeps each test's rows apart.
        private static void Vehiculo(string prv, string cpost, string modelo, string aaprq, string trf, string cousad)
        {
            // PROVINCIA follows PRV ("28" gives Madrid, any other code Barcelona), and FUELTY and
            // CANPRQ are fixed to the "Diesel" and "Particular" that Filtros always selects.
            sql.Run("INSERT INTO DALROVAN.dbo.PARQUE (PRV, PROVINCIA, CPOST, AAPRQ, MODELO, FUELTY, CANPRQ, TRF, COUSAD) " +
                    "VALUES (@prv, @provincia, @cpost, @aaprq, @modelo, 'Diesel', 'Particular', @trf, @cousad)",
                    new[] { "prv", "provincia", "cpost", "aaprq", "modelo", "trf", "cousad" },
                    new object[] { prv, prv == "28" ? "Madrid" : "Barcelona", cpost, aaprq, modelo, trf, cousad });
        }

        private static FiltrosParque_Model Filtros(string modelo, params string[] transferido)
        {
            // Provinces, years 2020 and 2021, the test's model, channel and fuel always match what
            // Vehiculo writes, so only year and the transferido labels decide which rows count.
            return new FiltrosParque_Model(new List<string> { "Madrid", "Barcelona" }, new List<string> { "2020", "2021" },
                new List<string> { modelo }, new List<string> { "Particular" }, new List<string> { "Diesel" },
                transferido.ToList(), new List<string> { "Gris", "Propio" });
        }

        [Fact]
        public void ParqueProvincias_CuentaLosVehiculosQuePasanCadaFiltro()
        {
            string modelo = "M" + Guid.NewGuid().ToString("N").Substring(0, 8);
            Vehiculo("28", "28001", modelo, "2020", "N", "N");
            Vehiculo("28", "28002", modelo, "2021", "S", "U");
            Vehiculo("08", "08001", modelo, "2021", "N", "U");
            Vehiculo("08", "08001", modelo, "2019", "N", "U");   // year not chosen
            Vehiculo("08", "08002", modelo, "2020", "R", "U");   // "Reubicado" not chosen

            var parque = (Parque_Manager)Parque_Manager.Instance;
            // Traced: "No" takes TRF N and "Si" takes S. Madrid counts its 2020 N and 2021 S rows
            // (2), and Barcelona counts only its 2021 N row (1), dropping the 2019 row and the R
            // row.
            DataTable dt = parque.getParqueProvincias(Filtros(modelo, "No", "Si"));

            // ToDictionary throws on a repeated province, so this also requires one row per
            // province; the key is numeric, so code "08" is looked up as 8.
            var porProvincia = dt.Rows.Cast<DataRow>().ToDictionary(r => Convert.ToInt32(r["IdProv"]), r => Convert.ToInt32(r["Parque"]));
            Assert.Equal(2, porProvincia.Count);
            Assert.Equal(2, porProvincia[28]);
            Assert.Equal(1, porProvincia[8]);
        }

        [Fact]
        public void ParqueCodPostal_AgrupaPorCodigoPostal_YEtiquetaEntreComillasSeAcepta()
        {
            string modelo = "M" + Guid.NewGuid().ToString("N").Substring(0, 8);
            Vehiculo("28", "28001", modelo, "2020", "R", "N");
            Vehiculo("28", "28001", modelo, "2021", "R", "U");
            Vehiculo("08", "08001", modelo, "2021", "R", "U");

            var parque = (Parque_Manager)Parque_Manager.Instance;
            // The label arrives wrapped in single quotes and must still select TRF "R".
            DataTable dt = parque.getParqueCodPostal(Filtros(modelo, "'Reubicado'"));

            var porCp = dt.Rows.Cast<DataRow>().ToDictionary(r => Convert.ToString(r["CPOST"]), r => Convert.ToInt32(r["Parque"]));
            // Both 28001 rows fall in one group of 2, whatever their year.
            Assert.Equal(2, porCp["28001"]);
            Assert.Equal(1, porCp["08001"]);
        }

        [Fact]
        public void FiltrosSimmix_SieteListasEnOrden_AñoParqueDescendente()
        {
            // The random prefix marks this run's items among any the table already holds.
            string p = "T" + Guid.NewGuid().ToString("N").Substring(0, 6) + " ";
            // Items go in as 1, 3, 2, so any order seen in the result comes from the query, not
            // from insertion.
            foreach (var f in new[] { "Provincia", "Año Parque", "Modelo", "Canal", "Fuel", "Gris/Propio", "Transferido" })
                foreach (var item in new[] { "1", "3", "2" })
                    sql.Run("INSERT INTO DALROVAN.dbo.Filtros_Simmix (Filtro, Items) VALUES (@f, @i)", new[] { "f", "i" }, new object[] { f, p + item });

            var filtros = (Filtros_Simmix_Manager)Filtros_Simmix_Manager.Instance;
            DataSet ds = filtros.getFiltrosSimmix();

            Assert.Equal(7, ds.Tables.Count);
            Func<int, string[]> mios = i => ds.Tables[i].Rows.Cast<DataRow>().Select(r => Convert.ToString(r["Items"])).Where(s => s.StartsWith(p)).ToArray();
            // Names the filter of each table's first own row, proving the seven tables come in
            // this order.
            Assert.Equal(new[] { "Provincia", "Año Parque", "Modelo", "Canal", "Fuel", "Gris/Propio", "Transferido" },
                         ds.Tables.Cast<DataTable>().Select(t => Convert.ToString(t.Rows.Cast<DataRow>().First(r => Convert.ToString(r["Items"]).StartsWith(p))["Filtro"])).ToArray());
            Assert.Equal(new[] { p + "1", p + "2", p + "3" }, mios(0));
            // Año Parque sorts descending, while the other lists sort ascending.
            Assert.Equal(new[] { p + "3", p + "2", p + "1" }, mios(1));
            Assert.Equal(new[] { p + "1", p + "2", p + "3" }, mios(6));
        }
    }
}
