' Looks up the file-system path of a Windows known folder from its GUID string. GetSpecialPath
' parses the string, passes it through P/Invoke to shell32's SHGetKnownFolderPath, which allocates
' the path buffer itself, copies that buffer into a managed string and then releases it with
' ole32's CoTaskMemFree. Buffer ownership therefore moves to the caller for the span between those
' two calls, and the copy must happen first. Every member is Shared, so no instance is needed, and
' failure is reported as an empty string rather than an exception, apart from a malformed GUID.
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Utility
''' <summary>
''' Holds no instance fields, so separate calls share no state and need no ordering.
''' </summary>
Public Class cSpecialFolders

#Region "CONSTS"

    ' https://msdn.microsoft.com/en-us/library/dd378457(v=vs.85).aspx

    Public Const FOLDERID_NetworkFolder As String = "{D20BEEC4-5CA8-4905-AE3B-BF251EA09B53}"
    ''' <summary>
    ''' Each constant is a braced GUID string in 8-4-4-4-12 hex form; the Guid constructor ignores
    ''' letter case, so the mixed upper- and lower-case values among them parse the same way.
    ''' </summary>
    Public Const FOLDERID_ComputerFolder As String = "{0AC0837C-BBF8-452A-850D-79D08E667CA7}"
    Public Const FOLDERID_InternetFolder As String = "{4D9F7874-4E0C-4904-967B-40B0D20C3E4B}"

    Public Const FOLDERID_ControlPanelFolder As String = "{82A74AEB-AEB4-465C-A014-D097EE346D63}"
    Public Const FOLDERID_PrintersFolder As String = "{76FC4E2D-D6AD-4519-A663-37BD56068185}"
    Public Const FOLDERID_SyncManagerFolder As String = "{43668BF8-C14E-49B2-97C9-747784D784B7}"
    Public Const FOLDERID_SyncSetupFolder As String = "{0F214138-B1D3-4a90-BBA9-27CBC0C5389A}"
    Public Const FOLDERID_ConflictFolder As String = "{4bfefb45-347d-4006-a5be-ac0cb0567192}"
    Public Const FOLDERID_SyncResultsFolder As String = "{289a9a43-be44-4057-a41b-587a76d7e7f9}"
    Public Const FOLDERID_RecycleBinFolder As String = "{645FF040-5081-101B-9F08-00AA002F954E}"
    Public Const FOLDERID_ConnectionsFolder As String = "{6F0CD92B-2E97-45D1-88FF-B0D186B8DEDD}"

    Public Const FOLDERID_Fonts As String = "{FD228CB7-AE11-4AE3-864C-16F3910AB8FE}"
    Public Const FOLDERID_Desktop As String = "{B4BFCC3A-DB2C-424C-B029-7FE99A87C641}"
    Public Const FOLDERID_Startup As String = "{B97D20BB-F46A-4C97-BA10-5E3608430854}"
    Public Const FOLDERID_Programs As String = "{A77F5D77-2E2B-44C3-A6A2-ABA601054A51}"
    Public Const FOLDERID_StartMenu As String = "{625B53C3-AB48-4EC1-BA1F-A1EF4146FC19}"
    Public Const FOLDERID_Recent As String = "{AE50C081-EBD2-438A-8655-8A092E34987A}"
    Public Const FOLDERID_SendTo As String = "{8983036C-27C0-404B-8F08-102D10DCFD74}"
    Public Const FOLDERID_Documents As String = "{FDD39AD0-238F-46AF-ADB4-6C85480369C7}"
    Public Const FOLDERID_Favorites As String = "{1777F761-68AD-4D8A-87BD-30B759FA33DD}"
    Public Const FOLDERID_NetHood As String = "{C5ABBF53-E17F-4121-8900-86626FC2C973}"
    Public Const FOLDERID_PrintHood As String = "{9274BD8D-CFD1-41C3-B35E-B13F55A758F4}"
    Public Const FOLDERID_Templates As String = "{A63293E8-664E-48DB-A079-DF759E0509F7}"
    Public Const FOLDERID_CommonStartup As String = "{82A5EA35-D9CD-47C5-9629-E15D2F714E6E}"
    Public Const FOLDERID_CommonPrograms As String = "{0139D44E-6AFE-49F2-8690-3DAFCAE6FFB8}"
    Public Const FOLDERID_CommonStartMenu As String = "{A4115719-D62E-491D-AA7C-E74B8BE3B067}"
    Public Const FOLDERID_PublicDesktop As String = "{C4AA340D-F20F-4863-AFEF-F87EF2E6BA25}"
    Public Const FOLDERID_ProgramData As String = "{62AB5D82-FDC1-4DC3-A9DD-070D1D495D97}"
    Public Const FOLDERID_CommonTemplates As String = "{B94237E7-57AC-4347-9151-B08C6C32D1F7}"
    Public Const FOLDERID_PublicDocuments As String = "{ED4824AF-DCE4-45A8-81E2-FC7965083634}"
    Public Const FOLDERID_RoamingAppData As String = "{3EB685DB-65F9-4CF6-A03A-E3EF65729F3D}"
    Public Const FOLDERID_LocalAppData As String = "{F1B32785-6FBA-4FCF-9D55-7B8E7F157091}"
    Public Const FOLDERID_LocalAppDataLow As String = "{A520A1A4-1780-4FF6-BD18-167343C5AF16}"
    Public Const FOLDERID_InternetCache As String = "{352481E8-33BE-4251-BA85-6007CAEDCF9D}"
    Public Const FOLDERID_Cookies As String = "{2B0F765D-C0E9-4171-908E-08A611B84FF6}"
    Public Const FOLDERID_History As String = "{D9DC8A3B-B784-432E-A781-5A1130A75963}"
    Public Const FOLDERID_System As String = "{1AC14E77-02E7-4E5D-B744-2EB1AE5198B7}"
    Public Const FOLDERID_SystemX86 As String = "{D65231B0-B2F1-4857-A4CE-A8E7C6EA7D27}"
    Public Const FOLDERID_Windows As String = "{F38BF404-1D43-42F2-9305-67DE0B28FC23}"
    Public Const FOLDERID_Profile As String = "{5E6C858F-0E22-4760-9AFE-EA3317B67173}"
    Public Const FOLDERID_Pictures As String = "{33E28130-4E1E-4676-835A-98395C3BC3BB}"
    Public Const FOLDERID_ProgramFilesX86 As String = "{7C5A40EF-A0FB-4BFC-874A-C0F2E0B9FA8E}"
    Public Const FOLDERID_ProgramFilesCommonX86 As String = "{DE974D24-D9C6-4D3E-BF91-F4455120B917}"
    Public Const FOLDERID_ProgramFilesX64 As String = "{6D809377-6AF0-444b-8957-A3773F02200E}"
    Public Const FOLDERID_ProgramFilesCommonX64 As String = "{6365D5A7-0F0D-45e5-87F6-0DA56B6A4F7D}"
    Public Const FOLDERID_ProgramFiles As String = "{905e63b6-c1bf-494e-b29c-65b732d3d21a}"
    Public Const FOLDERID_ProgramFilesCommon As String = "{F7F1ED05-9F6D-47A2-AAAE-29D317C6F066}"
    Public Const FOLDERID_AdminTools As String = "{724EF170-A42D-4FEF-9F26-B60E846FBA4F}"
    Public Const FOLDERID_CommonAdminTools As String = "{D0384E7D-BAC3-4797-8F14-CBA229B392B5}"
    Public Const FOLDERID_Music As String = "{4BD8D571-6D19-48D3-BE97-422220080E43}"
    Public Const FOLDERID_Videos As String = "{18989B1D-99B5-455B-841C-AB7C74E4DDFC}"
    Public Const FOLDERID_PublicPictures As String = "{B6EBFB86-6907-413C-9AF7-4FC2ABF07CC5}"
    Public Const FOLDERID_PublicMusic As String = "{3214FAB5-9757-4298-BB61-92A9DEAA44FF}"
    Public Const FOLDERID_PublicVideos As String = "{2400183A-6185-49FB-A2D8-4A392A602BA3}"
    Public Const FOLDERID_ResourceDir As String = "{8AD10C31-2ADB-4296-A8F7-E4701232C972}"
    Public Const FOLDERID_LocalizedResourcesDir As String = "{2A00375E-224C-49DE-B8D1-440DF7EF3DDC}"
    Public Const FOLDERID_CommonOEMLinks As String = "{C1BAE2D0-10DF-4334-BEDD-7AA20B227A9D}"
    Public Const FOLDERID_CDBurning As String = "{9E52AB10-F80D-49DF-ACB8-4330F5687855}"
    Public Const FOLDERID_UserProfiles As String = "{0762D272-C50A-4BB0-A382-697DCD729B80}"
    Public Const FOLDERID_Playlists As String = "{DE92C1C7-837F-4F69-A3BB-86E631204A23}"
    Public Const FOLDERID_SamplePlaylists As String = "{15CA69B3-30EE-49C1-ACE1-6B5EC372AFB5}"
    Public Const FOLDERID_SampleMusic As String = "{B250C668-F57D-4EE1-A63C-290EE7D1AA1F}"
    Public Const FOLDERID_SamplePictures As String = "{C4900540-2379-4C75-844B-64E6FAF8716B}"
    Public Const FOLDERID_SampleVideos As String = "{859EAD94-2E85-48AD-A71A-0969CB56A6CD}"
    Public Const FOLDERID_PhotoAlbums As String = "{69D2CF90-FC33-4FB7-9A0C-EBB0F0FCB43C}"
    Public Const FOLDERID_Public As String = "{DFDF76A2-C82A-4D63-906A-5644AC457385}"
    Public Const FOLDERID_ChangeRemovePrograms As String = "{df7266ac-9274-4867-8d55-3bd661de872d}"
    Public Const FOLDERID_AppUpdates As String = "{a305ce99-f527-492b-8b1a-7e76fa98d6e4}"
    Public Const FOLDERID_AddNewPrograms As String = "{de61d971-5ebc-4f02-a3a9-6c82895e5c04}"
    Public Const FOLDERID_Downloads As String = "{374DE290-123F-4565-9164-39C4925E467B}"
    Public Const FOLDERID_PublicDownloads As String = "{3D644C9B-1FB8-4f30-9B45-F670235F79C0}"
    Public Const FOLDERID_SavedSearches As String = "{7d1d3a04-debb-4115-95cf-2f29da2920da}"
    Public Const FOLDERID_QuickLaunch As String = "{52a4f021-7b75-48a9-9f6b-4b87a210bc8f}"
    Public Const FOLDERID_Contacts As String = "{56784854-C6CB-462b-8169-88E350ACB882}"
    Public Const FOLDERID_SidebarParts As String = "{A75D362E-50FC-4fb7-AC2C-A8BEAA314493}"
    Public Const FOLDERID_SidebarDefaultParts As String = "{7B396E54-9EC5-4300-BE0A-2482EBAE1A26}"
    Public Const FOLDERID_TreeProperties As String = "{5b3749ad-b49f-49c1-83eb-15370fbd4882}"
    Public Const FOLDERID_PublicGameTasks As String = "{DEBF2536-E1A8-4c59-B6A2-414586476AEA}"
    Public Const FOLDERID_GameTasks As String = "{054FAE61-4DD8-4787-80B6-090220C4B700}"
    Public Const FOLDERID_SavedGames As String = "{4C5C32FF-BB9D-43b0-B5B4-2D72E54EAAA4}"
    Public Const FOLDERID_Games As String = "{CAC52C1A-B53D-4edc-92D7-6B2E8AC19434}"
    Public Const FOLDERID_RecordedTV As String = "{bd85e001-112e-431e-983b-7b15ac09fff1}"
    Public Const FOLDERID_SEARCH_MAPI As String = "{98ec0e18-2098-4d44-8644-66979315a281}"
    Public Const FOLDERID_SEARCH_CSC As String = "{ee32e446-31ca-4aba-814f-a5ebd2fd6d5e}"
    Public Const FOLDERID_Links As String = "{bfb9d5e0-c6a9-404c-b2b2-ae6db6af4968}"
    Public Const FOLDERID_UsersFiles As String = "{f3ce0f7c-4901-4acc-8648-d5d44b04ef8f}"
    Public Const FOLDERID_SearchHome As String = "{190337d1-b8ca-4121-a639-6d472d16972a}"
    Public Const FOLDERID_OriginalImages As String = "{2C36C0AA-5812-4b87-BFD0-4CD0DFB19B39}"

#End Region

#Region "Dll Imports"

    ' SHGetKnownFolderPath - Get path of standardized folder
    <DllImport("shell32.dll")> Private Shared Function SHGetKnownFolderPath(ByRef rfid As Guid, ByVal dwFlags As Integer, ByVal hToken As Integer, ByRef path As IntPtr) As Integer
    End Function

    ' CoTaskMemFree - Because SHGetKnownFolderPath uses pointers after it is done 
    '                 assigning the pointer you have to free the pointer in memory 
    <DllImport("ole32.dll")> Private Shared Sub CoTaskMemFree(ByVal pv As IntPtr)
    End Sub

    ' SHGetFolderPath
    <DllImport("shell32.dll")> Private Shared Function SHGetFolderPath(ByVal hwndOwner As IntPtr, ByVal nFolder As Integer, ByVal hToken As IntPtr, ByVal dwFlags As UInteger, <Out()> ByVal pszPath As StringBuilder) As Integer
    End Function

#End Region

#Region "Functions"


    ''' <summary>
    ''' iPathGUID must be a GUID string such as one of the constants above. New Guid throws on a
    ''' malformed string or on Nothing. On Windows with a major version of 5 or lower, and for a
    ''' folder the shell cannot resolve, an empty string is returned.
    ''' </summary>
    Public Shared Function GetSpecialPath(ByVal iPathGUID As String) As String

        ' Starts empty so any path that does not assign a result still returns a string, never
        ' Nothing.
        Dim retStr As String = ""

        ' verify that the users' system is NOT using XP or older - because
        ' SHGetKnownFolderPath() does not work on those operating systems.
        If Environment.OSVersion.Version.Major > 5 Then

            ' SHGetKnownFolderPath("{GUID_FOLDERID}", KF_FLAG_(params), HANDLE_PROC_TO_FOLDER, out SPECIAL_FOLDER_STRING)
            Dim rfid As New Guid(iPathGUID)
            ' Zero asks for the default lookup with no extra retrieval options.
            Dim dwFlags As Integer = 0
            ' A zero token asks for the folder of the user running the process, not of some other
            ' account.
            Dim hToken As Integer = 0
            ' Left at IntPtr.Zero until the shell writes the address of its allocated buffer
            ' through the ByRef parameter.
            Dim pPath As IntPtr
            ' rfid goes ByRef so the marshaller hands over a pointer to the GUID, as the native
            ' signature expects; the return value is an HRESULT, and only 0 is treated as success
            ' here.
            Dim nResult As Integer = SHGetKnownFolderPath(rfid, dwFlags, hToken, pPath)
            ' The path is UTF-16, so it is read with PtrToStringUni and copied into a managed
            ' string before the buffer is released. On an error there is no buffer to read.
            If nResult = 0 Then retStr = System.Runtime.InteropServices.Marshal.PtrToStringUni(pPath)
            ' Must come after the string copy, since reading the buffer once released would read
            ' freed memory; it runs even on failure, when pPath is still zero, and CoTaskMemFree
            ' does nothing with a null pointer.
            CoTaskMemFree(pPath)

        Else
            ' Reached when the major version is 5 or lower, for example 5.1; the shell function is
            ' never called, so nothing needs freeing.
            retStr = ""
        End If

        ' Callers must check for an empty string themselves, because an unsupported system and a
        ' failed lookup both end here the same way.
        Return retStr


    End Function


#End Region


End Class
End Namespace
