// Stand-in for the DevExpress core library: namespaces that the grid fragment imports but
// takes no type from. Each holds one internal marker so the imports resolve.
namespace DevExpress.Data.Selection { internal static class NamespaceMarker { } }
namespace DevExpress.Utils.DataAccess { internal static class NamespaceMarker { } }
