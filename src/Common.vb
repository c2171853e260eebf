Imports System.Environment

Public Module Common
    Public Const DEMO_RECORD_LIMIT As Integer = 5
    ''' <summary>
    ''' Persisted as its integer value under the ServerType key; ReadINIfile falls back to SQLCE (0)
    ''' when the key is missing, and a new INI file also starts with SQLCE.
    ''' </summary>
    Public Enum ServerTypes
        SQLCE = 0
        DBENGINE = 1
    End Enum
    Public Enum mode
        ADD = 0
        EDIT = 1
    End Enum
    ''' <summary>
    ''' In-memory copy of the application settings. Each field except the COMport one has an INI key
    ''' of the same name in the "&lt;AssemblyName&gt; Parameters" section. ReadINIfile loads those
    ''' keys, WriteINIfile saves them and CreateDefaultINIFile seeds them.
    ''' </summary>
    Public Structure ConfigFileStructure
        Dim ServerType As ServerTypes
        Dim SQLCE_DBPath As String
        Dim SQLCE_Connection_Timeout As Integer
        Dim SQLCE_Execution_Timeout As Integer
        Dim SQLCE_Max_DB_Size As Integer
        Dim DBE_ServerName As String
        Dim DBE_DatabaseName As String
        Dim DBE_Username As String
        Dim DBE_Password As String
        Dim DBE_Connection_Timeout As Integer
        Dim DBE_Execution_Timeout As Integer
        ''' <summary>
        ''' The four AF fields are plain strings that default to empty, both in a new INI file and
        ''' when their key is missing.
        ''' </summary>
        Dim AF1 As String
        Dim AF2 As String
        Dim AF3 As String
        Dim AF4 As String
        Dim Maximized As Boolean
        Dim Ask4Ref As Boolean
        ''' <summary>
        ''' No INI routine here reads or writes this field, so it holds the Integer default 0 after
        ''' startup until some code assigns it.
        ''' </summary>
        Dim VALVONIA_USB_COMport As Integer

        Dim VALVONIA_TRX_Path As String

        ''' <summary>
        ''' All BLP_ settings, including the sixteen cbLine entries, are stored as text and default
        ''' to an empty string, both in a new INI file and when a key is missing.
        ''' </summary>
        Dim BLP_LastPrinterUsed As String
        Dim BLP_PrinterType As String
        Dim BLP_MediaType As String
        Dim BLP_LabelType As String
        Dim BLP_cbLine1_OPERATOR As String
        Dim BLP_cbLine2_OPERATOR As String
        Dim BLP_cbLine3_OPERATOR As String
        Dim BLP_cbLine4_OPERATOR As String
        Dim BLP_cbLine1_LOCATION As String
        Dim BLP_cbLine2_LOCATION As String
        Dim BLP_cbLine3_LOCATION As String
        Dim BLP_cbLine4_LOCATION As String
        Dim BLP_cbLine1_STATUS As String
        Dim BLP_cbLine2_STATUS As String
        Dim BLP_cbLine3_STATUS As String
        Dim BLP_cbLine4_STATUS As String
        Dim BLP_cbLine1_ITEM As String
        Dim BLP_cbLine2_ITEM As String
        Dim BLP_cbLine3_ITEM As String
        Dim BLP_cbLine4_ITEM As String

        ''' <summary>
        ''' These four paths default to the Personal (Documents) folder. CreateDefaultINIFile stores
        ''' the folder of the user who runs it first, and because the INI file sits in the shared
        ''' CommonApplicationData tree, later users read that stored path rather than their own.
        ''' ReadINIfile computes the current user's folder only when a key is missing.
        ''' </summary>
        Dim OperatorPath As String
        Dim LocationPath As String
        Dim ItemPath As String
        Dim StatusPath As String
    End Structure
    ''' <summary>
    ''' Single shared settings instance for the program: ReadINIfile fills it and WriteINIfile saves
    ''' it. ConfigFileStructure is a Structure, so assigning config to another variable copies it,
    ''' and changes meant to be saved must be made on Common.config itself.
    ''' </summary>
    Public config As ConfigFileStructure
    Public ProcessingAbort As Boolean = False


    ''' <summary>
    ''' Builds CommonApplicationData\&lt;CompanyName&gt;\&lt;AssemblyName&gt;\HISTORY, the tree
    ''' whose product folder holds the INI file. Each INI routine calls it first, so the tree is
    ''' recreated if it has been deleted between runs.
    ''' </summary>
    Public Sub CreateFileWorkspace()
        ' Create the application WORKING DIRECTORY TREE upon first-run
        Dim w As String
        ' Any failure in the folder checks or MkDir calls jumps to the handler at the end instead
        ' of raising to the caller.
        On Error GoTo Err_Description

        ' w ends with a backslash, so each later path is built by appending folder names directly.
        w = System.Environment.GetFolderPath( _
            Environment.SpecialFolder.CommonApplicationData).ToString & "\"
        ' create COMPANY folder in workspace root directory if it doesn't exist
        If Not My.Computer.FileSystem.DirectoryExists(w & My.Application.Info.CompanyName.ToString) Then
            ' Levels are created parent first (company, then product, then HISTORY), and an
            ' existing folder is left as it is, so repeated calls only create whatever is missing.
            MkDir(w & My.Application.Info.CompanyName.ToString)
        End If
        ' create PRODUCT folder in workspace root directory if it doesn't exist
        If Not My.Computer.FileSystem.DirectoryExists(w & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString) Then
            MkDir(w & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString)
        End If

        ' create HISTORY SubFolder
        If Not My.Computer.FileSystem.DirectoryExists(w & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString & "\HISTORY") Then
            MkDir(w & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString & "\HISTORY")
        End If
        ' Leaves before the handler label, so a successful run shows no message.
        Exit Sub
Err_Description:
        ' The error is reported to the user and then absorbed: the Sub returns normally, so
        ' callers such as ReadINIfile carry on with their INI steps, and their own Try blocks
        ' report any later failure.
        MsgBox("An error has ocurred whilst creating the " & My.Application.Info.AssemblyName.ToString & " working directories." & vbCrLf & vbCrLf & Err.Description & vbCrLf & vbCrLf & "Please check your directory/file access permissions and try again.", MsgBoxStyle.Critical)
        ' Clears Err so the handled error does not linger in the Err object for later code that
        ' inspects it.
        Err.Clear()
    End Sub


    'Reads the application parameters to the INI file
    'and returns true if successful or false if not.
    Public Function ReadINIfile() As Boolean
        Dim SectionName As String
        Dim ParameterName As String
        Dim IntegerValue As Integer
        Dim StringValue As String
        Dim BooleanValue As Boolean
        Dim IniFileName As String
        Dim myIniFile As IniFile
        Dim w As String

        ' Reads the settings into config in a fixed sequence. It ensures the folder tree exists,
        ' creates the INI file with default values if it is absent, and opens it. It then reads
        ' every key in the "<AssemblyName> Parameters" section, each with a fallback used only
        ' when that key is absent. Returns True after the last key is read; an exception or a
        ' failed default-file creation yields False.
        Try
            ' Product folder without a trailing backslash; the INI file is <w>\<AssemblyName>.INI.
            ' WriteINIfile, CreateDefaultINIFile and WriteINIFileParameter rebuild the same
            ' expression, and CreateFileWorkspace builds it with a trailing backslash, so moving
            ' the INI file means changing every copy.
            w = System.Environment.GetFolderPath( _
            Environment.SpecialFolder.CommonApplicationData).ToString & "\" & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString

            'Make sure workspace exists
            CreateFileWorkspace()

            'create INI file path & filename
            IniFileName = w & "\" & My.Application.Info.AssemblyName.ToString & ".INI"

            'Check if file exists
            If Dir(IniFileName, FileAttribute.Normal) = "" Then
                'file not found, so we must configure
                'the application parameters with default values
                If (Not CreateDefaultINIFile(IniFileName)) Then GoTo err_Desc
            End If

            'Open/Create the ini file
            myIniFile = New IniFile(IniFileName)

            'read parameters from INI file
            SectionName = My.Application.Info.AssemblyName.ToString & " Parameters"
            ParameterName = "ServerType"
            ' The fallback ServerTypes.SQLCE is read as 0.
            IntegerValue = myIniFile.GetInteger(SectionName, ParameterName, ServerTypes.SQLCE)
            ' The integer is assigned to the enum without a range check, so whatever number the
            ' file holds, for example 5, ends up in config.ServerType as is.
            config.ServerType = IntegerValue

            '=============================================================
            ParameterName = "SQLCE_DBPath"
            ' A new INI file already holds a path to a .sdf file in the product folder, so this
            ' empty fallback applies only when an existing file lacks the key.
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.SQLCE_DBPath = StringValue

            ParameterName = "SQLCE_Connection_Timeout"
            ' The SQLCE timeout and size fallbacks (15, 30, 256) are the same numbers
            ' CreateDefaultINIFile writes, so a missing key and a new file give identical
            ' settings.
            IntegerValue = myIniFile.GetInteger(SectionName, ParameterName, 15)
            config.SQLCE_Connection_Timeout = IntegerValue

            ParameterName = "SQLCE_Execution_Timeout"
            IntegerValue = myIniFile.GetInteger(SectionName, ParameterName, 30)
            config.SQLCE_Execution_Timeout = IntegerValue

            ParameterName = "SQLCE_Max_DB_Size"
            IntegerValue = myIniFile.GetInteger(SectionName, ParameterName, 256)
            config.SQLCE_Max_DB_Size = IntegerValue
            '=============================================================
            ParameterName = "DBE_ServerName"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.DBE_ServerName = StringValue

            ParameterName = "DBE_DatabaseName"
            ' This fallback name differs only in letter case from the name CreateDefaultINIFile
            ' writes. It is used only when an existing file lacks the key.
            StringValue = myIniFile.GetString(SectionName, ParameterName, "VALVONIA-Logger")
            config.DBE_DatabaseName = StringValue

            ParameterName = "DBE_Username"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.DBE_Username = StringValue

            ParameterName = "DBE_Password"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.DBE_Password = StringValue

            ParameterName = "DBE_Connection_Timeout"
            IntegerValue = myIniFile.GetInteger(SectionName, ParameterName, 15)
            config.DBE_Connection_Timeout = IntegerValue

            ParameterName = "DBE_Execution_Timeout"
            ' Fallback 0 matches the value a new INI file receives for this key.
            IntegerValue = myIniFile.GetInteger(SectionName, ParameterName, 0)
            config.DBE_Execution_Timeout = IntegerValue
            '=============================================================
            ParameterName = "AF1"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.AF1 = StringValue

            ParameterName = "AF2"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.AF2 = StringValue

            ParameterName = "AF3"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.AF3 = StringValue

            ParameterName = "AF4"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.AF4 = StringValue

            ParameterName = "MAXIMIZED"
            ' MAXIMIZED falls back to False and ASK4REF to True, again matching the defaults
            ' written to a new file.
            BooleanValue = myIniFile.GetBoolean(SectionName, ParameterName, False)
            config.Maximized = BooleanValue

            ParameterName = "ASK4REF"
            BooleanValue = myIniFile.GetBoolean(SectionName, ParameterName, True)
            config.Ask4Ref = BooleanValue

            '=============================================================

            ParameterName = "BLP_LastPrinterUsed"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_LastPrinterUsed = StringValue

            ParameterName = "BLP_PrinterType"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_PrinterType = StringValue

            ParameterName = "BLP_MediaType"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_MediaType = StringValue

            ParameterName = "BLP_LabelType"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_LabelType = StringValue

            ParameterName = "BLP_cbLine1_OPERATOR"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine1_OPERATOR = StringValue

            ParameterName = "BLP_cbLine2_OPERATOR"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine2_OPERATOR = StringValue

            ParameterName = "BLP_cbLine3_OPERATOR"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine3_OPERATOR = StringValue

            ParameterName = "BLP_cbLine4_OPERATOR"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine4_OPERATOR = StringValue

            ParameterName = "BLP_cbLine1_LOCATION"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine1_LOCATION = StringValue

            ParameterName = "BLP_cbLine2_LOCATION"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine2_LOCATION = StringValue

            ParameterName = "BLP_cbLine3_LOCATION"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine3_LOCATION = StringValue

            ParameterName = "BLP_cbLine4_LOCATION"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine4_LOCATION = StringValue

            ParameterName = "BLP_cbLine1_STATUS"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine1_STATUS = StringValue

            ParameterName = "BLP_cbLine2_STATUS"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine2_STATUS = StringValue

            ParameterName = "BLP_cbLine3_STATUS"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine3_STATUS = StringValue

            ParameterName = "BLP_cbLine4_STATUS"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine4_STATUS = StringValue

            ParameterName = "BLP_cbLine1_ITEM"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine1_ITEM = StringValue

            ParameterName = "BLP_cbLine2_ITEM"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine2_ITEM = StringValue

            ParameterName = "BLP_cbLine3_ITEM"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine3_ITEM = StringValue

            ParameterName = "BLP_cbLine4_ITEM"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.BLP_cbLine4_ITEM = StringValue

            '=============================================================

            ParameterName = "VALVONIA_TRX_Path"
            StringValue = myIniFile.GetString(SectionName, ParameterName, "")
            config.VALVONIA_TRX_Path = StringValue

            ParameterName = "OperatorPath"
            ' The Personal folder is evaluated on each call, so a missing key resolves to the
            ' Documents folder of the user running the program at that moment.
            StringValue = myIniFile.GetString(SectionName, ParameterName, _
                System.Environment.GetFolderPath( _
                Environment.SpecialFolder.Personal).ToString)
            config.OperatorPath = StringValue


            ParameterName = "LocationPath"
            StringValue = myIniFile.GetString(SectionName, ParameterName, _
                System.Environment.GetFolderPath( _
                Environment.SpecialFolder.Personal).ToString)
            config.LocationPath = StringValue

            ParameterName = "ItemPath"
            StringValue = myIniFile.GetString(SectionName, ParameterName, _
                System.Environment.GetFolderPath( _
                Environment.SpecialFolder.Personal).ToString)
            config.ItemPath = StringValue

            ParameterName = "StatusPath"
            StringValue = myIniFile.GetString(SectionName, ParameterName, _
                System.Environment.GetFolderPath( _
                Environment.SpecialFolder.Personal).ToString)
            config.StatusPath = StringValue

            ' Reached only after every key above has been copied into config. If an exception
            ' occurs partway, the fields assigned before it keep their new values while the
            ' function returns False.
            Return True
        Catch ex As Exception
            ' Shows the exception text; execution then leaves the Try and falls through to
            ' err_desc, returning False.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot read configuration file")
        End Try
' Reached both from that fall-through and by GoTo when CreateDefaultINIFile fails before any key
' is read.
err_desc:
        Return False
    End Function

    ' Save all parameters to INI file
    ' Return True if successful, false if no.
    Public Function WriteINIfile() As Boolean
        Dim SectionName As String
        Dim ParameterName As String
        Dim myIniFile As IniFile
        Dim IniFileName As String
        Dim w As String
        ' Saves every INI-backed field of config to the file, following the same sequence as
        ' ReadINIfile. When the file is missing it is first created with defaults, which the
        ' writes below then overwrite with the in-memory values.
        Try
            SectionName = ""
            ParameterName = ""
            w = System.Environment.GetFolderPath( _
            Environment.SpecialFolder.CommonApplicationData).ToString & "\" & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString

            'make sure workspace exists
            CreateFileWorkspace()

            'create INI file path & filename
            IniFileName = w & "\" & My.Application.Info.AssemblyName.ToString & ".INI"

            'Check if file exists
            If Dir(IniFileName, FileAttribute.Normal) = "" Then
                'file not found, so we must create and configure
                'the application parameters with default values
                If (Not CreateDefaultINIFile(IniFileName)) Then GoTo err_desc
            End If

            'Open/Create the ini file
            myIniFile = New IniFile(IniFileName)

            'write parameters to INI file
            SectionName = My.Application.Info.AssemblyName.ToString & " Parameters"

            ParameterName = "ServerType"
            ' The enum is written as its integer, 0 for SQLCE and 1 for DBENGINE, which is what
            ' ReadINIfile expects back.
            myIniFile.WriteInteger(SectionName, ParameterName, config.ServerType)

            '==================================================================================
            ParameterName = "SQLCE_DBpath"
            myIniFile.WriteString(SectionName, ParameterName, config.SQLCE_DBPath)

            ParameterName = "SQLCE_Connection_Timeout"
            myIniFile.WriteInteger(SectionName, ParameterName, config.SQLCE_Connection_Timeout)

            ParameterName = "SQLCE_Execution_Timeout"
            myIniFile.WriteInteger(SectionName, ParameterName, config.SQLCE_Execution_Timeout)

            ParameterName = "SQLCE_Max_DB_Size"
            myIniFile.WriteInteger(SectionName, ParameterName, config.SQLCE_Max_DB_Size)
            '==================================================================================
            ParameterName = "DBE_ServerName"
            myIniFile.WriteString(SectionName, ParameterName, config.DBE_ServerName)

            ParameterName = "DBE_DatabaseName"
            myIniFile.WriteString(SectionName, ParameterName, config.DBE_DatabaseName)

            ParameterName = "DBE_Username"
            myIniFile.WriteString(SectionName, ParameterName, config.DBE_Username)

            ParameterName = "DBE_Password"
            myIniFile.WriteString(SectionName, ParameterName, config.DBE_Password)

            ParameterName = "DBE_Connection_Timeout"
            myIniFile.WriteInteger(SectionName, ParameterName, config.DBE_Connection_Timeout)

            ParameterName = "DBE_Execution_Timeout"
            myIniFile.WriteInteger(SectionName, ParameterName, config.DBE_Execution_Timeout)
            '==================================================================================
            ParameterName = "AF1"
            myIniFile.WriteString(SectionName, ParameterName, config.AF1)

            ParameterName = "AF2"
            myIniFile.WriteString(SectionName, ParameterName, config.AF2)

            ParameterName = "AF3"
            myIniFile.WriteString(SectionName, ParameterName, config.AF3)

            ParameterName = "AF4"
            myIniFile.WriteString(SectionName, ParameterName, config.AF4)

            ParameterName = "MAXIMIZED"
            myIniFile.WriteBoolean(SectionName, ParameterName, config.Maximized)

            ParameterName = "ASK4REF"
            myIniFile.WriteBoolean(SectionName, ParameterName, config.Ask4Ref)

            '==================================================================================
            ParameterName = "BLP_LastPrinterUsed"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_LastPrinterUsed)

            ParameterName = "BLP_PrinterType"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_PrinterType)

            ParameterName = "BLP_MediaType"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_MediaType)


            ParameterName = "BLP_LabelType"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_LabelType)


            ParameterName = "BLP_cbLine1_OPERATOR"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine1_OPERATOR)

            ParameterName = "BLP_cbLine2_OPERATOR"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine2_OPERATOR)

            ParameterName = "BLP_cbLine3_OPERATOR"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine3_OPERATOR)

            ParameterName = "BLP_cbLine4_OPERATOR"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine4_OPERATOR)


            ParameterName = "BLP_cbLine1_LOCATION"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine1_LOCATION)

            ParameterName = "BLP_cbLine2_LOCATION"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine2_LOCATION)

            ParameterName = "BLP_cbLine3_LOCATION"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine3_LOCATION)

            ParameterName = "BLP_cbLine4_LOCATION"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine4_LOCATION)


            ParameterName = "BLP_cbLine1_STATUS"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine1_STATUS)

            ParameterName = "BLP_cbLine2_STATUS"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine2_STATUS)

            ParameterName = "BLP_cbLine3_STATUS"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine3_STATUS)

            ParameterName = "BLP_cbLine4_STATUS"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine4_STATUS)


            ParameterName = "BLP_cbLine1_ITEM"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine1_ITEM)

            ParameterName = "BLP_cbLine2_ITEM"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine2_ITEM)

            ParameterName = "BLP_cbLine3_ITEM"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine3_ITEM)

            ParameterName = "BLP_cbLine4_ITEM"
            myIniFile.WriteString(SectionName, ParameterName, config.BLP_cbLine4_ITEM)

            '==================================================================================

            ParameterName = "VALVONIA_TRX_Path"
            myIniFile.WriteString(SectionName, ParameterName, config.VALVONIA_TRX_Path)

            ParameterName = "OperatorPath"
            myIniFile.WriteString(SectionName, ParameterName, config.OperatorPath)


            ParameterName = "LocationPath"
            myIniFile.WriteString(SectionName, ParameterName, config.LocationPath)

            ParameterName = "ItemPath"
            myIniFile.WriteString(SectionName, ParameterName, config.ItemPath)

            ParameterName = "StatusPath"
            myIniFile.WriteString(SectionName, ParameterName, config.StatusPath)

            ' Reached only when every write has completed without an exception.
            Return True
        Catch ex As Exception
            ' Reports the failure; control then falls out of the Try to err_desc and returns
            ' False.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot write configuration file")
        End Try
' Also reached by GoTo when a missing file could not be created with defaults.
err_desc:
        Return False
    End Function

    'Creates the default INI file of the application
    'and returns true if successful or false if not.
    Private Function CreateDefaultINIFile(ByVal lpFilename As String) As Boolean
        Dim SectionName As String
        Dim myIniFile As IniFile
        Dim w As String
        ' Writes a full set of default values into lpFilename without checking whether it exists.
        ' Its three callers invoke it only after Dir has found no file.
        Try
            ' w is used only to place the default SQLCE database file in the product folder,
            ' alongside the INI file.
            w = System.Environment.GetFolderPath( _
            Environment.SpecialFolder.CommonApplicationData).ToString & "\" & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString
            'Open the file
            myIniFile = New IniFile(lpFilename)

            'WRITE DEFAULT PARAMETERS TO INI FILE
            'NOTE: Do not localize this for the DallaRex typically can only have one language.
            'Warning: are you sure you can guarantee to span this parameter name accross multiple versions?
            'One way to span version-specific parameters is to append the assembly version ie "MainDb" & My.Application.Info.Version.ToString
            SectionName = My.Application.Info.AssemblyName.ToString & " Parameters"
            With myIniFile
                ' ServerTypes.SQLCE is written as 0, so a new installation starts on the SQLCE
                ' server type.
                .WriteInteger(SectionName, "ServerType", Common.ServerTypes.SQLCE)

                ' The only default that depends on the install location: a .sdf file directly
                ' inside the product folder.
                .WriteString(SectionName, "SQLCE_DBPath", w & "\VALVONIA-LOGGER.sdf")
                .WriteInteger(SectionName, "SQLCE_Connection_Timeout", 15)
                .WriteInteger(SectionName, "SQLCE_Execution_Timeout", 30)
                .WriteInteger(SectionName, "SQLCE_Max_DB_Size", 256)

                .WriteString(SectionName, "DBE_ServerName", "")
                .WriteString(SectionName, "DBE_DatabaseName", "VALVONIA-LOGGER")
                .WriteString(SectionName, "DBE_Username", "")
                .WriteString(SectionName, "DBE_Password", "")
                .WriteInteger(SectionName, "DBE_Connection_Timeout", 15)
                .WriteInteger(SectionName, "DBE_Execution_Timeout", 0)

                .WriteString(SectionName, "AF1", "")
                .WriteString(SectionName, "AF2", "")
                .WriteString(SectionName, "AF3", "")
                .WriteString(SectionName, "AF4", "")
                .WriteBoolean(SectionName, "MAXIMIZED", False)
                .WriteBoolean(SectionName, "ASK4REF", True)

                .WriteString(SectionName, "BLP_LastPrinterUsed", "")
                .WriteString(SectionName, "BLP_PrinterType", "")
                .WriteString(SectionName, "BLP_MediaType", "")
                .WriteString(SectionName, "BLP_LabelType", "")

                'WRITE LABEL TEMPLATE SETTINGS
                .WriteString(SectionName, "BLP_cbLine1_OPERATOR", "")
                .WriteString(SectionName, "BLP_cbLine2_OPERATOR", "")
                .WriteString(SectionName, "BLP_cbLine3_OPERATOR", "")
                .WriteString(SectionName, "BLP_cbLine4_OPERATOR", "")

                .WriteString(SectionName, "BLP_cbLine1_LOCATION", "")
                .WriteString(SectionName, "BLP_cbLine2_LOCATION", "")
                .WriteString(SectionName, "BLP_cbLine3_LOCATION", "")
                .WriteString(SectionName, "BLP_cbLine4_LOCATION", "")

                .WriteString(SectionName, "BLP_cbLine1_STATUS", "")
                .WriteString(SectionName, "BLP_cbLine2_STATUS", "")
                .WriteString(SectionName, "BLP_cbLine3_STATUS", "")
                .WriteString(SectionName, "BLP_cbLine4_STATUS", "")

                .WriteString(SectionName, "BLP_cbLine1_ITEM", "")
                .WriteString(SectionName, "BLP_cbLine2_ITEM", "")
                .WriteString(SectionName, "BLP_cbLine3_ITEM", "")
                .WriteString(SectionName, "BLP_cbLine4_ITEM", "")

                ' Each path default is the Personal folder of the user running this when the file
                ' is created. That value is then stored for everyone who shares the file.
                .WriteString(SectionName, "OperatorPath", _
                    System.Environment.GetFolderPath( _
                    Environment.SpecialFolder.Personal).ToString)

                .WriteString(SectionName, "LocationPath", _
                    System.Environment.GetFolderPath( _
                    Environment.SpecialFolder.Personal).ToString)

                .WriteString(SectionName, "ItemPath", _
                    System.Environment.GetFolderPath( _
                    Environment.SpecialFolder.Personal).ToString)

                .WriteString(SectionName, "StatusPath", _
                    System.Environment.GetFolderPath( _
                    Environment.SpecialFolder.Personal).ToString)

                .WriteString(SectionName, "VALVONIA_TRX_Path", "")

            End With

            ' True only when every default was written without an exception.
            Return True
        Catch ex As Exception
            ' After the message, execution leaves the Catch and reaches End Function with no
            ' Return, so the result is the Boolean default False.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot create configuration file")
        End Try
    End Function

    'This is used when someone modifies a parameter Eg.Server, Login frequency, UAC...
    'Update the INI file and returns true if successful or false if not.
    Public Function WriteINIFileParameter(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal value_str As String) As Boolean
        Dim myIniFile As IniFile
        Dim IniFileName As String
        Dim w As String
        ' Writes one string value under any section and key, first creating the folder tree and a
        ' default INI file if needed. config is not touched, so the in-memory settings differ from
        ' the file until the next ReadINIfile. To change a key that ReadINIfile reads, lpAppName
        ' must be "<AssemblyName> Parameters".
        Try

            w = System.Environment.GetFolderPath( _
            Environment.SpecialFolder.CommonApplicationData).ToString & "\" & My.Application.Info.CompanyName.ToString & "\" & My.Application.Info.AssemblyName.ToString
            CreateFileWorkspace()

            'create INI file path & filename
            IniFileName = w & "\" & My.Application.Info.AssemblyName.ToString & ".INI"

            'Check if file exists
            If Dir(IniFileName, FileAttribute.Normal) = "" Then
                'file not found, so we must configure
                'the application parameters with default values
                If (Not CreateDefaultINIFile(IniFileName)) Then GoTo err_Desc
            End If

            'Open the file
            myIniFile = New IniFile(IniFileName)

            ' value_str is written exactly as given. For integer or boolean keys it must be in a
            ' text form that IniFile's GetInteger or GetBoolean accept when ReadINIfile reads it
            ' back.
            myIniFile.WriteString(lpAppName, lpKeyName, value_str)

            Return True
        Catch ex As Exception
            ' Reports the failure; control then reaches err_desc and returns False, as it also
            ' does by GoTo when the default file cannot be created.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Cannot update configuration file")
        End Try
err_desc:
        Return False
    End Function

    'turn mouse cursor into an hourglass.
    'Show = True sets the hourglass into mouse cursor. False returns to original shape.
    'Runtime error is ignored to avoid system runtime error.
    Public Sub Hourglass(ByVal show As Boolean)
        ' Any error while setting the cursor is ignored, so it never reaches the caller.
        On Error Resume Next
        ' IIf evaluates both cursors and returns an Object, which is converted to Cursor on
        ' assignment; True selects the wait cursor and False the default arrow.
        Cursor.Current = IIf(show = True, Cursors.WaitCursor, Cursors.Default)
    End Sub

    'Return TRUE if path is a directory. Return FALSE if path is a file.
    Public Function IsDirectory(ByVal path As String) As Boolean
        ' An existing directory returns True at once; otherwise the path is checked as a file.
        If System.IO.Directory.Exists(path) Then Return True
        ' An empty or malformed path makes the FileInfo constructor throw, and nothing here
        ' catches it, so the exception reaches the caller.
        Dim fi As New System.IO.FileInfo(path)
        If fi.Exists = True Then
            'we know that it is a path to a file
            Return False
        Else
            ' For a path that exists as neither, the answer is guessed from the name: no extension
            ' means a directory. For example, a missing "C:\logs\new" gives True and a missing
            ' "C:\logs\a.txt" gives False. A missing folder named "v1.2" also gives False, because
            ' its Extension is ".2".
            If fi.Extension = "" Then
                'We know that it is a directory
                Return True
            Else
                'fi.Extension <> "" but file doesn't exists and dir doesn't exists
                Return False
            End If
        End If
    End Function
End Module
