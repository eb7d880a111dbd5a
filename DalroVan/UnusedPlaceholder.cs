/*
 * Declares an empty public class with no members or behaviour.
 */
namespace DalroVan
{
    public class UnusedPlaceholder
    {
    }
}
