Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

''' <summary>
''' Property grid editors for the element classes.
''' </summary>
Namespace UITypeEditor

    ''' <summary>
    ''' Names the list whose IDs the property holds, for ListValidateEditor.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)> _
    Friend Class ListValidateAttribute
        Inherits Attribute

        Public ReadOnly ListType As ListType

        Public Sub New(ByVal ListType As ListType)
            Me.ListType = ListType
        End Sub
    End Class

    ''' <summary>
    ''' Marks a property that only files of this version or later hold.
    ''' </summary>
    <AttributeUsage(AttributeTargets.Property)> _
    Public Class PropertyVersionAttribute
        Inherits Attribute

        Public ReadOnly Version As Integer

        Public Sub New(ByVal Version As Integer)
            Me.Version = Version
        End Sub
    End Class

    ''' <summary>
    ''' Offers the items of the list that the property's ListValidateAttribute names, from the
    ''' edited element's own ElementFile. Only the ID of an item in that list replaces the value.
    ''' </summary>
    Public Class ListValidateEditor
        Inherits Drawing.Design.UITypeEditor

        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.DropDown
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Dim lva As ListValidateAttribute = context.PropertyDescriptor.Attributes(GetType(ListValidateAttribute))
            Dim service As IWindowsFormsEditorService = provider.GetService(GetType(IWindowsFormsEditorService))
            Dim box As New ListBox

            For Each item As Element.Element In DirectCast(context.Instance, Element.Element).ElementFile.GetList(lva.ListType)
                box.Items.Add(item)
                If item.ID = value Then box.SelectedItem = item
            Next
            AddHandler box.Click, Sub() service.CloseDropDown()
            service.DropDownControl(box)

            If box.SelectedItem Is Nothing Then Return value
            Return DirectCast(box.SelectedItem, Element.Element).ID
        End Function
    End Class

    ''' <summary>
    ''' Edits a bit mask enum with one check box for each of its names.
    ''' </summary>
    Public Class EnumEditor
        Inherits Drawing.Design.UITypeEditor

        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.DropDown
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Dim service As IWindowsFormsEditorService = provider.GetService(GetType(IWindowsFormsEditorService))
            Dim box As New BitMaskCheckboxesControl

            box.Contents = [Enum].GetNames(value.GetType)
            box.BitMask = CLng(value)
            service.DropDownControl(box)

            Return [Enum].ToObject(value.GetType, box.BitMask)
        End Function
    End Class

    ''' <summary>
    ''' Edits a copper amount as gold, silver and copper.
    ''' </summary>
    Public Class MoneyEditor
        Inherits Drawing.Design.UITypeEditor

        Public Overrides Function GetEditStyle(ByVal context As ITypeDescriptorContext) As UITypeEditorEditStyle
            Return UITypeEditorEditStyle.DropDown
        End Function

        Public Overrides Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
            Dim service As IWindowsFormsEditorService = provider.GetService(GetType(IWindowsFormsEditorService))
            Dim box As New MoneyControl

            box.Coin = value
            service.DropDownControl(box)

            Return box.Coin
        End Function
    End Class

    ''' <summary>
    ''' A collection editor whose items can be edited but not added or removed.
    ''' </summary>
    Public Class FixedCollectionEditor
        Inherits Design.CollectionEditor

        Public Sub New(ByVal type As Type)
            MyBase.New(type)
        End Sub

        Protected Overrides Function CanRemoveInstance(ByVal value As Object) As Boolean
            Return False
        End Function

        Protected Overrides Function CreateCollectionForm() As CollectionForm
            Dim form As CollectionForm = MyBase.CreateCollectionForm()
            HideAddRemove(form)
            Return form
        End Function

        ''' <summary>
        ''' Returns a new collection of the same type holding the edited items, so the grid sees a
        ''' changed value.
        ''' </summary>
        Protected Overrides Function SetItems(ByVal editValue As Object, ByVal value() As Object) As Object
            Dim items As IList
            If TypeOf editValue Is Array Then
                items = Array.CreateInstance(editValue.GetType.GetElementType, value.Length)
                Array.Copy(value, DirectCast(items, Array), value.Length)
            Else
                items = Activator.CreateInstance(editValue.GetType)
                For Each item As Object In value
                    items.Add(item)
                Next
            End If
            Return items
        End Function

        Private Sub HideAddRemove(ByVal parent As Control)
            For Each c As Control In parent.Controls
                If TypeOf c Is Button AndAlso (c.Text.Contains("Add") Or c.Text.Contains("Remove")) Then c.Visible = False
                HideAddRemove(c)
            Next
        End Sub
    End Class
End Namespace
