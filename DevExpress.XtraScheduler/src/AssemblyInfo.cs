namespace DevExpress.XtraScheduler {
	class AssemblyInfo {
		public const string SRAssemblyUtils = "DevExpress.Utils3";
		public const string SRAssemblyScheduler = "DevExpress.XtraScheduler3";
		public const string SRAssemblySchedulerDesign = "DevExpress.XtraScheduler3.Design";
		public const string SRAssemblySchedulerOutlookExchange = "DevExpress.XtraScheduler3.OutlookExchange";
		public const string SRAssemblySchedulerVCalendarExchange = "DevExpress.XtraScheduler3.VCalendarExchange";
	}
}
