// Stand-in for ValrelixWebHost.Server, the product's local web host (not among the parts).
// 011 only declares a field of this type (frmEvalutation.vb) that nothing assigns or reads, so the type has no members.
namespace ValrelixWebHost
{
    public class Server
    {
    }
}
