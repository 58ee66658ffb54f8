' Grid view options in which rows size their height to their content by default: the constructor
' turns RowAutoHeight on, and DefaultValue(True) marks that as the default for serialization.
Imports System.ComponentModel
Imports DevExpress.Utils.Serializing
Imports DevExpress.XtraGrid.Views.Grid

Public Class CustomGridOptionsView
    Inherits GridOptionsView
    Public Sub New()
        RowAutoHeight = True
    End Sub
    <DefaultValue(True), XtraSerializableProperty> _
    Public Overrides Property RowAutoHeight() As Boolean
        Get
            Return MyBase.RowAutoHeight
        End Get
        Set(ByVal value As Boolean)
            MyBase.RowAutoHeight = value
        End Set
    End Property
End Class
