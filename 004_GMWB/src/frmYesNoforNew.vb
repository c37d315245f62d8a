' Shows a second yes/no dialog that loads its texts the same way when the form loads. InitGui
' extracts the MFSName archive from the startup folder to TempFolder\mfs.tmp and links the message
' tables. TitleEx1 then pulls the caption set for this form's Name in the chosen Language. The
' extracted file is removed at the end.
Imports MiteTix.Controls
Imports MiteTix.Utilities
Public Class frmYesNoforNew
   Inherits System.Windows.Forms.Form

   Public Sub New()
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()
   End Sub

   ''' <summary>
   ''' Only this constructor sets TempFolder and MFSName. Building the form with New() leaves them
   ''' Nothing, so the extract and delete paths in InitGui would be incomplete.
   ''' </summary>
   Sub New(ByVal language As LanguageTypes, ByVal connectionString As String, ByVal TempFolder As String, ByVal MFSName As String)
      MyBase.New()

      'This call is required by the Windows Form Designer.
      InitializeComponent()

      Me.Language = language
      Me.connectionString = connectionString
      Me.TempFolder = TempFolder
      Me.MFSName = MFSName
   End Sub

   '*********************************************************************************
   '   Form level variables go here.
   '*********************************************************************************
   Public Language As LanguageTypes
   ''' <summary>
   ''' Default that is replaced whenever the four-argument constructor is used. It targets mfs.tmp
   ''' beside the executable, not in TempFolder.
   ''' </summary>
   Friend connectionString As String = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=" + Application.StartupPath.ToString + "\mfs.tmp; Jet OLEDB:database Password=DB_PASSWORD_PLACEHOLDER;"
   Friend TempFolder As String
   Friend MFSName As String

   '*********************************************************************************
   '   Standard loading routines populate the form components.
   '*********************************************************************************
   Private Sub frmYesNoforNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
      InitGui()
   End Sub

   Public Sub InitGui()
      Dim myX As New CMyXCeed
      myX.XCeedInit()
      myX.DoDecompress(Application.StartupPath & "\" & MFSName, TempFolder & "\mfs.tmp")
      ' Runs after extraction so the message tables can be linked against the freshly unpacked
      ' file in TempFolder.
      mainModule.LinkMessageTables(Application.StartupPath, TempFolder)

      TitleEx1.Language = Language
      TitleEx1.ConnectionString = connectionString
      TitleEx1.formName = Name
      ' Needs Language, ConnectionString and formName already set. RefreshCaptions and
      ' RefreshItems depend on the set loaded here.
      TitleEx1.GetCaptionSet()
      TitleEx1.RefreshCaptions()
      TitleEx1.RefreshItems()
      Text = TitleEx1.GetFormCaption()
      ' Deleted last because every TitleEx1 call above reads from this file. An exception earlier
      ' leaves it on disk.
      System.IO.File.Delete(TempFolder & "\mfs.tmp")
   End Sub
End Class
