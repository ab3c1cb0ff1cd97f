Imports System.Reflection

''' <summary>
''' Returns information about the Assembly of the main form.
''' </summary>
''' <remarks>
''' 2/12/05   Added Version_Major_Minor method
''' </remarks>
Public Class AssemblyInfo

#Region " Declarations "

        Private myType As System.Type
#End Region

#Region " Constructor "

            Sub New()
                ' ------------------------------------------------------------------------------
                ' Description: Constructor.
                '              Uses the main form's Type for all the assembly
                '              information. This will return things like the Company Name,
                '              Copyright, Version Information of the main form's Assembly.
                ' ------------------------------------------------------------------------------
                myType = GetType(frmMain)

            End Sub

#End Region

#Region " Properties "

        ''' <summary>
        ''' Get the name of the Assembly
        ''' </summary>
        Public ReadOnly Property AsmName() As String
            Get
                Dim myString As String

                ' Get the Assembly Name of the Type (not the name of this class)
                myString = myType.Assembly.GetName().Name.ToString

                Return myString
            End Get
        End Property

        ''' <summary>
        ''' Get the Fully-Qualified Assembly name
        ''' </summary>
        Public ReadOnly Property AsmFQName() As String
            Get
                Dim myString As String

                ' Get the Fully-Qualified Assembly Name of the Type.
                myString = myType.Assembly.GetName().FullName.ToString

                Return myString
            End Get
        End Property

        ''' <summary>
        ''' Get the path to the Assembly this Type is in.
        ''' </summary>
        Public ReadOnly Property CodeBase() As String
            Get
                ' Get the code base of the Assembly
                CodeBase = myType.Assembly.CodeBase
            End Get
        End Property

        ''' <summary>
        ''' Get the Copyright information
        ''' </summary>
        Public ReadOnly Property Copyright() As String
            Get
                ' Get the date of copyright
                Dim attributeType As System.Type = _
                    GetType(System.Reflection.AssemblyCopyrightAttribute)
                Dim attributes() As Object = myType.Assembly.GetCustomAttributes _
                    (attributeType, False)
                Dim myAttribute As System.Reflection.AssemblyCopyrightAttribute = _
                    CType(attributes(0), System.Reflection.AssemblyCopyrightAttribute)
                Copyright = myAttribute.Copyright
            End Get
        End Property

        ''' <summary>
        ''' Get the name of the company.
        ''' </summary>
        Public ReadOnly Property Company() As String
            Get
                ' Get the company name from the Assembly Info
                Dim attributeType As System.Type = _
                    GetType(System.Reflection.AssemblyCompanyAttribute)
                Dim attributes() As Object = myType.Assembly.GetCustomAttributes _
                    (attributeType, False)
                Dim myAttribute As System.Reflection.AssemblyCompanyAttribute = _
                    CType(attributes(0), System.Reflection.AssemblyCompanyAttribute)
                Company = myAttribute.Company
            End Get
        End Property

        ''' <summary>
        ''' Get the description of the program
        ''' </summary>
        Public ReadOnly Property Description() As String
            Get
                ' Get the description of the Assembly
                Dim attributeType As System.Type = _
                    GetType(System.Reflection.AssemblyDescriptionAttribute)
                Dim attributes() As Object = myType.Assembly.GetCustomAttributes _
                    (attributeType, False)
                Dim myAttribute As System.Reflection.AssemblyDescriptionAttribute = _
                    CType(attributes(0), System.Reflection.AssemblyDescriptionAttribute)
                Description = myAttribute.Description
            End Get
        End Property

        ''' <summary>
        ''' Get the name of this product
        ''' </summary>
        Public ReadOnly Property Product() As String
            Get
                ' Get the name of the Product
                Dim attributeType As System.Type = _
                    GetType(System.Reflection.AssemblyProductAttribute)
                Dim attributes() As Object = myType.Assembly.GetCustomAttributes _
                    (attributeType, False)
                Dim myAttribute As System.Reflection.AssemblyProductAttribute = _
                    CType(attributes(0), System.Reflection.AssemblyProductAttribute)
                Product = myAttribute.Product
            End Get
        End Property

        ''' <summary>
        ''' Get the properly formatted Product name and version string.
        ''' </summary>
        ''' <returns>"Name vMajor.Minor.Revision"</returns>
        Public ReadOnly Property Product_Version_Major_Minor_Revision() As String
            Get
                Dim myString As String

                ' Get the full version information
                myString = Product & " v" & Version_Major_Minor_Revision

                Return myString
            End Get
        End Property

        ''' <summary>
        ''' Get the formatted name and version information
        ''' </summary>
        ''' <returns>"Name vMajor.Minor"</returns>
        Public ReadOnly Property Product_Version_Major_Minor() As String
            Get
                Dim myString As String

                ' Get the full version information
                myString = Product & " v" & Version_Major_Minor

                Return myString
            End Get
        End Property

        ''' <summary>
        ''' Get the Title from the AssemblyInfo file
        ''' </summary>
        ''' <returns>The Assembly Title</returns>
        Public ReadOnly Property Title() As String
            Get
                Dim attributeType As System.Type = _
                    GetType(System.Reflection.AssemblyTitleAttribute)
                Dim attributes() As Object = myType.Assembly.GetCustomAttributes _
                    (attributeType, False)
                Dim myAttribute As System.Reflection.AssemblyTitleAttribute = _
                    CType(attributes(0), System.Reflection.AssemblyTitleAttribute)

                Return myAttribute.Title
            End Get
        End Property

        ''' <summary>
        ''' Get the Version Number as: Major.Minor.Revision.Release. (i.e. 3.5.0.001)
        ''' </summary>
        ''' <returns>"Major.Minor.Revision.Release"</returns>
        Public ReadOnly Property Version_Major_Minor_Revision_Release() As String
            Get
                Dim myString As String = ""

                Dim v As System.Version = myType.Assembly.GetName().Version
                myString &= v.Major.ToString.Trim
                myString &= "."
                myString &= v.Minor.ToString.Trim
                myString &= "."
                myString &= v.Build.ToString.Trim
                myString &= "."

                myString &= Format(v.Revision, "000")   ' Pad the revision with zeroes

                Return myString
            End Get
        End Property

        ''' <summary>
        ''' Get the Version Number as: Major.Minor.Revision (i.e. 3.5.0)
        ''' </summary>
        ''' <returns>"Major.Minor.Revision"</returns>
        Public ReadOnly Property Version_Major_Minor_Revision() As String
            Get
                Dim myString As String = ""
                Dim mys() As String
                Dim myBuf As String

                ' Parse the version into pieces and return only the Major.Minor.Revision
                ' Break the version into it's parts
                myBuf = Version_Major_Minor_Revision_Release
                mys = Split(myBuf, ".")
                If Not mys Is Nothing AndAlso _
                    mys.Length > 0 Then
                    myString = mys(0) & "." & mys(1) & "." & mys(2)
                End If

                Return myString
            End Get
        End Property

        ''' <summary>
        ''' Get the Version Number as: Major.Minor (i.e. 3.5)
        ''' </summary>
        ''' <returns>"Major.Minor"</returns>
        Public ReadOnly Property Version_Major_Minor() As String
            Get
                Dim myString As String = ""
                Dim mys() As String
                Dim myBuf As String

                ' Parse the version into pieces and return only the Major.Minor
                ' Break the version into it's parts
                myBuf = Version_Major_Minor_Revision_Release
                mys = Split(myBuf, ".")
                If Not mys Is Nothing AndAlso _
                    mys.Length > 0 Then
                    myString = mys(0) & "." & mys(1)
                End If

                Return myString
            End Get
        End Property
#End Region

End Class
