Namespace GalnoRo
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "Declarations"

#Region "Control Declarations"

#End Region

#End Region

End Class

End Namespace
