' Stand-in for the outside library btAbout: AssemblyInfo gives the product, description, version
' and copyright of the running program (the entry assembly; where a host runs it, such as a test
' runner, the assembly that asks).
Imports System.Reflection
Imports System.Runtime.CompilerServices

Public Class clsSystemInfo

    Public Class AssemblyInfo
        Private ReadOnly program As Assembly

        <MethodImpl(MethodImplOptions.NoInlining)>
        Public Sub New()
            program = If(Assembly.GetEntryAssembly(), Assembly.GetCallingAssembly())
        End Sub

        Public ReadOnly Property Product As String
            Get
                Return CType(Attribute.GetCustomAttribute(program, GetType(AssemblyProductAttribute)), AssemblyProductAttribute)?.Product
            End Get
        End Property

        Public ReadOnly Property Description As String
            Get
                Return CType(Attribute.GetCustomAttribute(program, GetType(AssemblyDescriptionAttribute)), AssemblyDescriptionAttribute)?.Description
            End Get
        End Property

        Public ReadOnly Property Version As String
            Get
                Return program.GetName().Version.ToString()
            End Get
        End Property

        Public ReadOnly Property Copyright As String
            Get
                Return CType(Attribute.GetCustomAttribute(program, GetType(AssemblyCopyrightAttribute)), AssemblyCopyrightAttribute)?.Copyright
            End Get
        End Property
    End Class

End Class
