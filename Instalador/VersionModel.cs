/*
 * Holds an application name, its current version and its minimum version as plain string
 * properties; VersionesDao.MergeVersion sends these three as the APP, VERSION and VERSION_MINIMA
 * parameters. The backing fields are hidden from the debugger, which shows the properties instead,
 * and all three start as null.
 */
using System.Diagnostics;

namespace Instalador
{
    public class VersionModel
    {


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _APP;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _VERSION;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _VERSION_MINIMA;

        public VersionModel()
    {
    }






    public string APP
        {
            get
            {
                return this._APP;
            }
            set
            {
                this._APP = value;
            }
        }




        public string VERSION
        {
            get
            {
                return this._VERSION;
            }
            set
            {
                this._VERSION = value;
            }
        }

        public string VERSION_MINIMA
        {
            get
            {
                return this._VERSION_MINIMA;
            }
            set
            {
                this._VERSION_MINIMA = value;
            }
        }
    }
}
