Imports TPHelper
Imports Microsoft.VisualBasic.Compatibility
Imports DevExpress.XtraTreeList.Nodes
Imports DevExpress.XtraTreeList.Columns
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.XtraEditors
Imports DevExpress.XtraTreeList
Imports DevExpress.XtraBars
Imports DevExpress.Utils
Imports TPLinks

Partial Public Class TaskTreeList
    Inherits DevExpress.XtraEditors.XtraUserControl


End Class
