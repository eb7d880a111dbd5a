// Stand-in for BingMapsRESTToolkit: the Bing Maps REST geocoder is an online service that can't be had here.
// A request keeps what the caller sets and asks nothing of the network: its answer holds no location, as the
// service answers an address it does not find.
using System.Net;
using System.Threading.Tasks;

namespace BingMapsRESTToolkit
{
    public class GeocodeRequest
    {
        public string Query { get; set; }
        public bool IncludeIso2 { get; set; }
        public bool IncludeNeighborhood { get; set; }
        public int MaxResults { get; set; }
        public string BingMapsKey { get; set; }
        public string UserIp { get; set; }
        public string UserRegion { get; set; }
        public IWebProxy proxy { get; set; }

        public Task<Response> Execute()
        {
            return Task.FromResult(new Response { ResourceSets = new[] { new ResourceSet { Resources = new Resource[0] } } });
        }
    }

    public class Response
    {
        public ResourceSet[] ResourceSets { get; set; }
    }

    public class ResourceSet
    {
        public Resource[] Resources { get; set; }
    }

    public class Resource
    {
    }

    public class Location : Resource
    {
        public Point Point { get; set; }
    }

    public class Point
    {
        public double[] Coordinates { get; set; }
    }
}
