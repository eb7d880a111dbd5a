/*
 * Describes one installable file for a product: its location on the server, its name, its
 * destination path, a mandatory flag, its version and its MD5 hash, plus a local install path and
 * two combined-path strings. All values are plain mutable properties with no validation or derived
 * logic. FicherosManager fills one instance for each scanned .dll or .exe, FicherosDAO writes and
 * reads them by product, and VersionesManager fills pathLocal and version for the current install.
 * Clone copies every property into a new instance through the ten-argument constructor.
 */
using Instalador;
using Microsoft.VisualBasic;

namespace Instalador
{
    public class EntornoInstalacionModel
    {
        /// <summary>
        /// Each backing field starts as an empty string or false, but the setters accept any value,
        /// so null can still be stored later.
        /// </summary>
        private string _pathLocal;
        private bool _obligatorio;
        private string _pathDestino;
        private string _fichero;
        private string _producto;
        private string _pathServidor;
        /// <summary>
        /// Neither combined-path field is computed here from pathLocal, pathDestino or fichero;
        /// each holds whatever the constructor or a caller assigns, so keeping them consistent with
        /// the parts is up to the caller.
        /// </summary>
        private string _pathLocalPathDestinoyFichero;
        private string _pathLocalyPathDestino;
        private string _version;
        private string _hashMD5;

        public EntornoInstalacionModel()
        {
            _pathLocal = string.Empty;
            _obligatorio = false;
            _pathDestino = string.Empty;
            _fichero = string.Empty;
            _producto = string.Empty;
            _pathServidor = string.Empty;
            _pathLocalPathDestinoyFichero = string.Empty;
            _pathLocalyPathDestino = string.Empty;
            _version = string.Empty;
            _hashMD5 = string.Empty;
        }

        /// <summary>
        /// Argument order matters: Clone passes its properties in exactly this order, so reordering
        /// or adding parameters must be mirrored there or values land in the wrong property.
        /// </summary>
        public EntornoInstalacionModel(string pathLocal, string pathServidor, string producto, string fichero, string pathDestino, bool obligatorio, string pathLocayPathDestino, string pathLocalPathDestinoyFichero, string version, string hashMD5)
        {
            // These resets are overwritten by the assignments that follow, so the final state
            // comes from the arguments alone, including any null passed in.
            _pathLocal = string.Empty;
            _obligatorio = false;
            _pathDestino = string.Empty;
            _fichero = string.Empty;
            _producto = string.Empty;
            _pathServidor = string.Empty;
            _pathLocalPathDestinoyFichero = string.Empty;
            _pathLocalyPathDestino = string.Empty;
            _version = string.Empty;
            _hashMD5 = string.Empty;
            this.pathLocal = pathLocal;
            this.pathServidor = pathServidor;
            this.producto = producto;
            this.fichero = fichero;
            this.pathDestino = pathDestino;
            this.obligatorio = obligatorio;
            // The parameter spelled pathLocayPathDestino feeds the pathLocalyPathDestino property.
            pathLocalyPathDestino = pathLocayPathDestino;
            this.pathLocalPathDestinoyFichero = pathLocalPathDestinoyFichero;
            this.version = version;
            this.hashMD5 = hashMD5;
        }
        public string pathLocal
        {
            get
            {
                return _pathLocal;
            }

            set
            {
                _pathLocal = value;
            }
        }
        public string pathServidor
        {
            get
            {
                return _pathServidor;
            }

            set
            {
                _pathServidor = value;
            }
        }
        public string producto
        {
            get
            {
                return _producto;
            }

            set
            {
                _producto = value;
            }
        }
        public string fichero
        {
            get
            {
                return _fichero;
            }

            set
            {
                _fichero = value;
            }
        }
        public string pathDestino
        {
            get
            {
                return _pathDestino;
            }

            set
            {
                _pathDestino = value;
            }
        }
        public bool obligatorio
        {
            get
            {
                return _obligatorio;
            }

            set
            {
                _obligatorio = value;
            }
        }
        public string pathLocalPathDestinoyFichero
        {
            get
            {
                return _pathLocalPathDestinoyFichero;
            }

            set
            {
                _pathLocalPathDestinoyFichero = value;
            }
        }
        public string pathLocalyPathDestino
        {
            get
            {
                return _pathLocalyPathDestino;
            }

            set
            {
                _pathLocalyPathDestino = value;
            }
        }
        public string version
        {
            get
            {
                return _version;
            }

            set
            {
                _version = value;
            }
        }
        public string hashMD5
        {
            get
            {
                return _hashMD5;
            }

            set
            {
                _hashMD5 = value;
            }
        }

        /// <summary>
        /// Builds a separate instance holding the same ten values; the strings are shared by
        /// reference, which is harmless because strings are immutable, so setting a property on the
        /// copy never changes the original.
        /// </summary>
        public EntornoInstalacionModel Clone()
        {
            return new EntornoInstalacionModel(pathLocal, pathServidor, producto, fichero, pathDestino, obligatorio, pathLocalyPathDestino, pathLocalPathDestinoyFichero, version, hashMD5);
        }
    }
}
