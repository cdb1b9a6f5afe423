Option Explicit On

' The caption control's enumerations stand in the host program's namespace, so that the host's
' dialogs, which show the control as TaskPilot.BorderControl, set its properties with the very
' same types.
Namespace Global.TaskPilot
#Region "Palne Card"
Public Enum BorderControlBorderStyle
  None
  Border
End Enum
Public Enum FillStyle
  Normal
  Office2003
  FillGradientValues
  Silver
  LightGray
End Enum
''' <summary>
''' None is 0, so an unset RoundCorners field means no rounded corners.
''' </summary>
Public Enum RoundCorners
  None
  Both
  TopOnly
  BottomOnly
End Enum
Public Enum BackGroundImageStyle
  None
  Normal
  Stretch
  Tile
  Center
End Enum
#End Region
End Namespace
#Region "History"
Public Enum eTimeViewType
  Day
  Week
  Month
End Enum
#End Region
Namespace Global.TaskPilot
#Region "Tree"
''' <summary>
''' Expanded is 0, so a default CollapsePosition means expanded.
''' </summary>
Public Enum CollapsePosition
  Expanded
  Collapsed
End Enum
#End Region
End Namespace
