// Stand-in for the DevExpress core library: what the XtraScheduler fragment needs from it and
// the core stand-in lacks. The fragment's files import these namespaces; each holds one marker type.
namespace DevExpress.Data.Native { internal static class SchedulerImports { } }
namespace DevExpress.Data.Helpers { internal static class SchedulerImports { } }
namespace DevExpress.Data.Access { internal static class SchedulerImports { } }
namespace DevExpress.Utils.Localization { internal static class SchedulerImports { } }
namespace DevExpress.Utils.Design { internal static class SchedulerImports { } }
namespace DevExpress.Utils.Text { internal static class SchedulerImports { } }
namespace DevExpress.Utils.Paint { internal static class SchedulerImports { } }
namespace DevExpress.Utils.Serializing.Helpers { internal static class SchedulerImports { } }
namespace DevExpress.Utils.Drawing.Helpers { internal static class SchedulerImports { } }
namespace DevExpress.XtraEditors.Popup { internal static class SchedulerImports { } }
