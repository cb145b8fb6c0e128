Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' The grid's part of an editor: a subclass builds the edit control and reads the value back, and
''' this class has the grid's editor service show that control, as a dialog when it is a form and
''' as a drop-down otherwise.
''' </summary>
Public MustInherit Class PropertyEditorBase
    Inherits UITypeEditor

    Protected MustOverride Function GetEditControl(ByVal PropertyName As String, ByVal CurrentValue As Object) As Control

    Protected MustOverride Function GetEditedValue(ByVal EditControl As Control, ByVal PropertyName As String, ByVal OldValue As Object) As Object

    Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
        Return UITypeEditorEditStyle.Modal
    End Function

    Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
        Dim EditorService As IWindowsFormsEditorService = CType(provider.GetService(GetType(IWindowsFormsEditorService)), IWindowsFormsEditorService)
        Dim PropertyName As String = context.PropertyDescriptor.Name
        Dim EditControl As Control = GetEditControl(PropertyName, value)
        If TypeOf EditControl Is Form Then
            EditorService.ShowDialog(CType(EditControl, Form))
        Else
            EditorService.DropDownControl(EditControl)
        End If
        Return GetEditedValue(EditControl, PropertyName, value)
    End Function

End Class
