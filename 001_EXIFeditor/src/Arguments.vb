' Parses command-line arguments into one command with an optional value, a path, and a table of
' switches with their values. The constructor upper-cases each argument and splits it at "=". It
' maps the name to a command or switch enum through the private lookup functions and collects
' everything in a temporary hashtable. It then picks the command and copies the switches out. Any
' unknown name, duplicate or missing command only sets InvalidSyntax; the constructor does not
' throw.
Imports System.Collections.ObjectModel

Class Arguments


    Const PATHarg As String = "-PATH="
    ''' <summary>
    ''' Temporary table filled by the constructor, keyed by boxed CommandsEnum or SwitchesEnum
    ''' values, holding the text after "=" or Nothing.
    ''' </summary>
    Private arg As Hashtable = Nothing
    Private m_path As String = ""
    Private m_prikaz As CommandsEnum = CommandsEnum.NONE
    Private m_prikaz_value As String = ""
    ''' <summary>
    ''' Holds only the switches actually given, keyed by SwitchesEnum, with their upper-cased value
    ''' or Nothing.
    ''' </summary>
    Private m_SwitchesList As New Hashtable

    ''' <summary>
    ''' Set by any unparsable argument, duplicate name, or missing command; callers read it through
    ''' InvalidSyntax.
    ''' </summary>
    Private m_error As Boolean = False

    Enum CommandsEnum
        NONE
        SOAP
        GPX
        CLEAN
        LIST
        COPYTO
    End Enum

    Enum SwitchesEnum
        ''' <summary>
        ''' Starting at 100 keeps switch values apart from the command values 0 to 5, so getString
        ''' can tell both kinds apart in one Select taking an Integer.
        ''' </summary>
        SUBDIR = 100
        TIMEZONE
        FORCE
        TESTRUN
        VERBOSE
        TIFFCMP
        EXCLUDE

    End Enum

    ReadOnly Property Prikaz As CommandsEnum
        Get
            Return m_prikaz
        End Get
    End Property

    ReadOnly Property PrikazValue As String
        Get
            Return m_prikaz_value
        End Get
    End Property

    ReadOnly Property Path As String
        Get
            Return m_path
        End Get
    End Property

    ReadOnly Property SwitchesList As Hashtable
        Get
            Return m_SwitchesList
        End Get
    End Property

    ReadOnly Property InvalidSyntax As Boolean
        Get
            Return m_error
        End Get
    End Property

#Region "funkcie"
    Private Function getString(ByVal CommandType As Integer) As String
        Select Case CommandType
            Case CommandsEnum.NONE
                Return ""
            Case CommandsEnum.SOAP
                Return "-SOAP"
            Case CommandsEnum.GPX
                Return "-GPX"
            Case CommandsEnum.CLEAN
                Return "-CLEAN"
            Case CommandsEnum.LIST
                Return "-LIST"
            Case CommandsEnum.COPYTO
                Return "-COPYTO"
            Case SwitchesEnum.SUBDIR
                Return "-SUB"
            Case SwitchesEnum.TIMEZONE
                Return "-TIMEZONE"
            Case SwitchesEnum.FORCE
                Return "-FORCE"
            Case SwitchesEnum.TESTRUN
                Return "-TESTRUN"
            Case SwitchesEnum.VERBOSE
                Return "-VERBOSE"
            Case SwitchesEnum.TIFFCMP
                Return "-TIFFCOMP"
            Case SwitchesEnum.EXCLUDE
                Return "-EXCLUDE"
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Returns a boxed enum: the command if the name is one, otherwise the switch. It never returns
    ''' NONE, because getSwitchesEnum throws for any name that is not a switch.
    ''' </summary>
    Private Function getEnum(ByVal StringName As String) As Object
        Dim e As Object = Nothing
        e = getCommandEnum(StringName)

        If e = Arguments.CommandsEnum.NONE Then 'je to command ?
            e = getSwitchesEnum(StringName)
            Return CType(e, SwitchesEnum)
        End If

        Return CType(e, CommandsEnum)

    End Function

    Private Function getCommandEnum(ByVal StringName As String) As CommandsEnum
        Select Case StringName
            Case "-SOAP"
                Return Arguments.CommandsEnum.SOAP
            Case "-GPX"
                Return CommandsEnum.GPX
            Case "-CLEAN"
                Return CommandsEnum.CLEAN
            Case "-LIST"
                Return CommandsEnum.LIST
            Case "-COPYTO"
                Return CommandsEnum.COPYTO
            Case Else
                Return CommandsEnum.NONE
        End Select

    End Function

    Private Function getSwitchesEnum(ByVal StringName As String) As SwitchesEnum
        Select Case StringName
            Case "-SUB"
                Return SwitchesEnum.SUBDIR
            Case "-TIMEZONE"
                Return SwitchesEnum.TIMEZONE
            Case "-FORCE"
                Return SwitchesEnum.FORCE
            Case "-TESTRUN"
                Return SwitchesEnum.TESTRUN
            Case "-VERBOSE"
                Return SwitchesEnum.VERBOSE
            Case "-TIFFCOMP"
                Return SwitchesEnum.TIFFCMP
            Case "-EXCLUDE"
                Return SwitchesEnum.EXCLUDE
            Case Else
                ' The constructor catches this and marks the syntax invalid, for example for
                ' "-FOO".
                Throw New ArgumentException(StringName)
        End Select

    End Function
#End Region
    'Constructor
    Public Sub New(ByVal OrigArgs As ReadOnlyCollection(Of String))
        ' The lookups are case-insensitive because names are upper-cased first. Values, including
        ' the path, are upper-cased too.
        Me.arg = New Hashtable

        'Prepis parametre z pola stringov ktore boli zadane v prikazovej ziadanke na collection
        For Each Str As String In OrigArgs
            Try
                'PATH
                If Str.ToUpper.Contains(PATHarg) Then
                    m_path = Str.Split(CChar("="))(1).ToString.ToUpper.Trim
                    Continue For
                End If
                If Str.Contains("=") Then
                    ' For example, "-COPYTO=d:\out" stores key COPYTO with value "D:\OUT".
                    ' Hashtable.Add throws on a repeated name, which the Catch turns into an
                    ' error.
                    arg.Add(getEnum(Str.Split(CChar("="))(0).ToString.ToUpper.Trim), Str.Split(CChar("="))(1).ToString.ToUpper.Trim)
                Else
                    Dim s As Object = getEnum(Str.ToUpper.Trim)
                    ' A bare name such as "-SUB" is stored with no value.
                    arg.Add(getEnum(Str.ToUpper.Trim), Nothing)
                End If
            Catch ex As Exception
                'chybna syntaxa
                m_error = True
            End Try
        Next

        'kontrola validity args


        'Command
        For Each arg_type As CommandsEnum In System.Enum.GetValues(GetType(CommandsEnum))
            ' Keys are boxed enums, so only a key of the same enum type matches. If several
            ' commands are given, the last one in enum order wins, for example LIST over SOAP.
            If arg.ContainsKey(arg_type) Then
                m_prikaz = arg_type
                m_prikaz_value = arg(arg_type)
            End If
        Next
        ' NONE can never be a key, so this fires exactly when no command was given.
        If m_prikaz = CommandsEnum.NONE Then 'NO COMMAND ENTERED
            m_error = True
        End If

        'Switches
        For Each arg_type As SwitchesEnum In System.Enum.GetValues(GetType(SwitchesEnum))
            If arg.ContainsKey(arg_type) Then
                m_SwitchesList.Add(arg_type, arg(arg_type))
            End If
        Next
    End Sub


End Class
