Imports VisualPVTCore
Imports System.CodeDom.Compiler

Namespace VisualPVT
Public Class CorrelationCompiler
    Const BASE_NAMESPACE = "VisualPVTCore"

    ''' <summary>
    ''' Each entry is emitted as an "Imports" line ahead of the source, so the number of entries
    ''' shifts every compiler line number by that count.
    ''' </summary>
    Dim Import_ As ArrayList 'от програмата


    ''' <summary>
    ''' Created once in the constructor and reused for every compile call.
    ''' </summary>
    Private codeProvider_ As CodeDomProvider


    ''' <summary>
    ''' Shared by all calls: an OutputAssembly set by one compile stays in place for later compiles
    ''' until another call overwrites it.
    ''' </summary>
    Public params_ As CompilerParameters


    ''' <summary>
    ''' Error lines above this value are shifted back only by the import count; lines past it are
    ''' also shifted back by this value.
    ''' </summary>
    Dim BeforeEvalLine_ As Integer


    ''' <summary>
    ''' Receives every message from this class: the missing file, each compiler error, no matching
    ''' class, and failed instantiation.
    ''' </summary>
    Public logErr_ As Logger
    Public Delegate Sub Logger(ByVal msg As String)

    Dim Name_ As String

    ''' <summary>
    ''' A Visual Basic compiler for the correlations of fluidName that reports through logger. The
    ''' sources may use the System namespace without importing it.
    ''' </summary>
    Public Sub New(ByVal fluidName As String, ByVal logger As Logger)
        Name_ = fluidName
        logErr_ = logger
        codeProvider_ = New Microsoft.VisualBasic.VBCodeProvider
        params_ = New CompilerParameters
        params_.ReferencedAssemblies.Add("System.dll")
        params_.ReferencedAssemblies.Add("Microsoft.VisualBasic.dll")
        params_.ReferencedAssemblies.Add(GetType(Correlation).Assembly.Location)
        Import_ = New ArrayList From {"System"}
    End Sub

    Public Property Import() As ArrayList
        Get
            Return Import_
        End Get
        Set(ByVal value As ArrayList)
            Import_ = value
        End Set
    End Property

    Public Property BeforeEvalLine() As Integer
        Get
            Return BeforeEvalLine_
        End Get
        Set(ByVal value As Integer)
            BeforeEvalLine_ = value
        End Set
    End Property


    ''' <summary>
    ''' A missing file is logged and Nothing is returned before params_ is touched. Otherwise the
    ''' output takes the source file's name; for example, fname "src\oil.vb" with outDllFolder "out"
    ''' writes "out\oil.dll".
    ''' </summary>
    Public Function CompileFromFile(ByVal fname As String, Optional ByVal outDllFolder As String = "") As Correlation
        If Not IO.File.Exists(fname) Then
            logErr_(String.Format(UnitsConverter.Loc("Can't load the file '{0}'", "Не може да се зареди файлът '{0}'"), fname))
            Return Nothing
        End If
        If Not String.IsNullOrEmpty(outDllFolder) Then
            params_.OutputAssembly = IO.Path.Combine(outDllFolder, IO.Path.GetFileNameWithoutExtension(fname) & ".dll")
        End If
        Return CompileFromSource(IO.File.ReadAllText(fname))
    End Function

    ''' <summary>
    ''' Prepends the imports, compiles, and logs every entry in Errors with its remapped line.
    ''' Nothing is returned only when HasErrors is true; otherwise the result comes from
    ''' CompileFromAssembly.
    ''' </summary>
    Public Function CompileFromSource(ByVal src As String, Optional ByVal dllFileName As String = "")
        If Not String.IsNullOrEmpty(dllFileName) Then
            params_.OutputAssembly = dllFileName
        End If
        Dim lines As New ArrayList
        Dim i As Integer = 0
        ' Each entry adds exactly one line ahead of the source, and i counts them for the error
        ' line offsets.
        For Each ss As String In Import_
            lines.Add("Imports " & ss)
            i += 1
        Next
        lines.Add(src)
        Dim source As String = String.Join(vbCrLf, DirectCast(lines.ToArray(GetType(String)), String()))


        Dim r As CompilerResults = codeProvider_.CompileAssemblyFromSource(params_, New String() {source})
        For Each e As CompilerError In r.Errors
            Dim ln = e.Line - i - IIf(e.Line <= Me.BeforeEvalLine_, 0, Me.BeforeEvalLine_)

            logErr_(String.Format("Line {0}: {1}", ln.ToString, e.ErrorText))
        Next
        If r.Errors.HasErrors Then
            Return Nothing
        End If

        Return CompileFromAssembly(r.CompiledAssembly)
    End Function


    ''' <summary>
    ''' Only a type whose direct base type is named VisualPVTCore.&lt;baseClass&gt; qualifies;
    ''' deeper subclasses do not match.
    ''' </summary>
    Public Function CompileFromAssembly(ByVal asm As Reflection.Assembly) As Correlation
        ' A Name_ of "oil" gives "OilCorrelation".
        Dim baseClass As String = GeneralHelpers.GeneralUtilities.CapitalizeFirst(Name_) & "Correlation"
        Dim className = ""
        For Each t As Type In asm.GetTypes()
            ' Matches the base type's full name, as VisualPVTCore.<baseClass>; only the first
            ' matching type is used.
            If t.BaseType.ToString = String.Format("{0}.{1}", BASE_NAMESPACE, baseClass) Then
                className = t.ToString
                Exit For
            End If
        Next
        ' The log message ends with the expected base class name so the user knows what to inherit
        ' from.
        If String.IsNullOrEmpty(className) Then
            logErr_(UnitsConverter.Loc("No one correlation class was found in the source code. Please write one using the base class:", "В изходния код не е намерен клас на корелация. Моля, напишете такъв с базов клас:") + baseClass)
            Return Nothing
        Else
            Dim corr As Correlation = Nothing

            Try
                ' CreateInstance uses the parameterless constructor; any exception it throws is
                ' caught below.
                corr = asm.CreateInstance(className)
                If corr Is Nothing Then
                    logErr_(UnitsConverter.Loc("Failed to create instance of the class '" & className & "'", "Не можа да се създаде обект от клас '" & className & "'"))
                    Return Nothing
                End If
            Catch ex As Exception
                ' The message is logged and Nothing is returned, because corr is still unset.
                logErr_(ex.Message)
            End Try
            Return corr
        End If
    End Function


End Class
End Namespace
