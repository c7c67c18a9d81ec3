''' <summary>
''' The library's example. With the argument tcpip it opens the Modbus TCP test window. Otherwise
''' it does what the forms designer's property grid does when "..." is pressed beside a property
''' of a new FINScom (CommSettings, or the property named): it takes the property's editor from
''' TypeDescriptor, runs it and sets the property to what it returns, then prints the settings.
''' </summary>
Module Example
    <STAThread()> Sub Main(ByVal args() As String)
        If args.Length > 0 AndAlso args(0) = "tcpip" Then
            Application.Run(New tcpip)
            Return
        End If
        Dim fins As New FINScom
        Dim entry As New GridEntry(fins, If(args.Length > 0, args(0), "CommSettings"))
        Dim editor As UITypeEditor = entry.PropertyDescriptor.GetEditor(GetType(UITypeEditor))
        Dim value As Object = editor.EditValue(entry, entry, entry.PropertyDescriptor.GetValue(fins))
        entry.PropertyDescriptor.SetValue(fins, value)
        Console.WriteLine("{0} returned {1}", entry.PropertyDescriptor.Name, value)
        Console.WriteLine("CommPort {0}, CommBaudRate {1}, CommDataBits {2}, CommParity {3}, CommStopBits {4}, CommHandshaking {5}, CommSettings {6}", _
                          fins.CommPort, fins.CommBaudRate, fins.CommDataBits, fins.CommParity, fins.CommStopBits, fins.CommHandshaking, fins.CommSettings)
    End Sub
End Module

''' <summary>
''' Stands for the property grid's entry of one property: an editor reads the property's name from
''' ToString, "grid entry type, space, property name", and gets the editor service from it.
''' </summary>
Public Class GridEntry
    Implements ITypeDescriptorContext, IWindowsFormsEditorService

    Public ReadOnly Property Instance As Object Implements ITypeDescriptorContext.Instance
    Public ReadOnly Property PropertyDescriptor As PropertyDescriptor Implements ITypeDescriptorContext.PropertyDescriptor

    Public Sub New(ByVal component As Object, ByVal propertyName As String)
        Instance = component
        PropertyDescriptor = TypeDescriptor.GetProperties(component)(propertyName)
    End Sub

    Public Overrides Function ToString() As String
        Return "PropertyDescriptorGridEntry " & PropertyDescriptor.Name
    End Function

    Public ReadOnly Property Container As IContainer Implements ITypeDescriptorContext.Container
        Get
            Return Nothing
        End Get
    End Property

    Public Function OnComponentChanging() As Boolean Implements ITypeDescriptorContext.OnComponentChanging
        Return True
    End Function

    Public Sub OnComponentChanged() Implements ITypeDescriptorContext.OnComponentChanged
    End Sub

    Public Function GetService(ByVal serviceType As Type) As Object Implements IServiceProvider.GetService
        If serviceType Is GetType(IWindowsFormsEditorService) Then Return Me
        Return Nothing
    End Function

    Public Sub CloseDropDown() Implements IWindowsFormsEditorService.CloseDropDown
    End Sub

    Public Sub DropDownControl(ByVal control As Control) Implements IWindowsFormsEditorService.DropDownControl
    End Sub

    Public Function ShowDialog(ByVal dialog As Form) As DialogResult Implements IWindowsFormsEditorService.ShowDialog
        Return dialog.ShowDialog()
    End Function
End Class
