// Stand-in for the rest of DevExpress.XtraGrid: namespaces the fragment's files import and use
// nothing from; each holds one marker type so that the imports compile.
namespace DevExpress.XtraGrid.Layout { internal static class GridImports { } }
namespace DevExpress.XtraGrid.Views.Behaviors { internal static class GridImports { } }
namespace DevExpress.XtraGrid.Printing { internal static class GridImports { } }
namespace DevExpress.XtraGrid.Localization { internal static class GridImports { } }
namespace DevExpress.XtraGrid.Frames { internal static class GridImports { } }
namespace DevExpress.XtraGrid.Drawing.Frames { internal static class GridImports { } }
