Option Strict On
Option Explicit On

Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq

Namespace Configuration

    ''' <summary>
    ''' Keeps key/value settings in one XML file under the user's application-data folder, in
    ''' <see cref="CompanyFolder"/>\<see cref="ProductFolder"/>. Every SetValue writes the file at
    ''' once, so a later XmlConfig reads back what an earlier one wrote.
    ''' </summary>
    Public Class XmlConfig

        Private Const FILE_NAME As String = "Settings.xml"
        Private Const ROOT_ELEMENT As String = "settings"
        Private Const ITEM_ELEMENT As String = "setting"
        Private Const KEY_ATTRIBUTE As String = "key"

        Private ReadOnly m_companyFolder As String
        Private ReadOnly m_productFolder As String
        Private ReadOnly m_filePath As String
        Private ReadOnly m_document As XDocument

        ''' <summary>
        ''' The folder names come from the entry assembly's company and product attributes, and
        ''' the file is read if it exists.
        ''' </summary>
        Public Sub New()
            Dim app As Assembly = If(Assembly.GetEntryAssembly(), Assembly.GetExecutingAssembly())
            Dim company As AssemblyCompanyAttribute = app.GetCustomAttribute(Of AssemblyCompanyAttribute)()
            Dim product As AssemblyProductAttribute = app.GetCustomAttribute(Of AssemblyProductAttribute)()
            Me.m_companyFolder = If(company Is Nothing OrElse company.Company = String.Empty, app.GetName().Name, company.Company)
            Me.m_productFolder = If(product Is Nothing OrElse product.Product = String.Empty, app.GetName().Name, product.Product)
            Me.m_filePath = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData),
                                         Me.m_companyFolder, Me.m_productFolder, FILE_NAME)
            If File.Exists(Me.m_filePath) Then
                Me.m_document = XDocument.Load(Me.m_filePath)
            Else
                Me.m_document = New XDocument(New XElement(ROOT_ELEMENT))
            End If
        End Sub

        ''' <summary>
        ''' Gets the company folder name.
        ''' </summary>
        Public ReadOnly Property CompanyFolder As String
            Get
                Return Me.m_companyFolder
            End Get
        End Property

        ''' <summary>
        ''' Gets the product folder name.
        ''' </summary>
        Public ReadOnly Property ProductFolder As String
            Get
                Return Me.m_productFolder
            End Get
        End Property

        ''' <summary>
        ''' Gets the stored text, or <paramref name="defaultValue"/> when the key is absent.
        ''' </summary>
        Public Function GetString(key As String, defaultValue As String) As String
            Dim item As XElement = FindItem(key)
            If item Is Nothing Then Return defaultValue
            Return item.Value
        End Function

        ''' <summary>
        ''' Gets the stored integer, or <paramref name="defaultValue"/> when the key is absent or
        ''' its text is not an integer.
        ''' </summary>
        Public Function GetInt32(key As String, defaultValue As Integer) As Integer
            Dim value As Integer
            If Integer.TryParse(GetString(key, Nothing), Globalization.NumberStyles.Integer, Globalization.CultureInfo.InvariantCulture, value) Then
                Return value
            End If
            Return defaultValue
        End Function

        ''' <summary>
        ''' Stores the text under the key and writes the file.
        ''' </summary>
        Public Sub SetValue(key As String, value As String)
            Dim item As XElement = FindItem(key)
            If item Is Nothing Then
                item = New XElement(ITEM_ELEMENT, New XAttribute(KEY_ATTRIBUTE, key))
                Me.m_document.Root.Add(item)
            End If
            item.Value = If(value, String.Empty)
            Directory.CreateDirectory(Path.GetDirectoryName(Me.m_filePath))
            Me.m_document.Save(Me.m_filePath)
        End Sub

        ''' <summary>
        ''' Stores the integer under the key and writes the file.
        ''' </summary>
        Public Sub SetValue(key As String, value As Integer)
            SetValue(key, value.ToString(Globalization.CultureInfo.InvariantCulture))
        End Sub

        Private Function FindItem(key As String) As XElement
            Return Me.m_document.Root.Elements(ITEM_ELEMENT).FirstOrDefault(Function(e) CStr(e.Attribute(KEY_ATTRIBUTE)) = key)
        End Function

    End Class

End Namespace
