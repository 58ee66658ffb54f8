' Lets a user view, test and save the SQL Server connection settings and a start-up form ID kept
' in application settings. On load, a vertical property grid gets three category rows of editor
' rows, and a Person object filled from My.Settings becomes the grid's selected object. The test
' and save handlers read the values back from the grid by field name, build a connection string,
' and either try a connection or write everything to settings. The field names given in CreateRows
' must equal Person's property names, or GetRowByFieldName finds no row and the handlers fail.
Imports DevExpress.XtraEditors
Imports System.Data.SqlClient
Imports DevExpress.XtraVerticalGrid.Rows

Public Class frmSetting

    Private Sub frmSetting_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        propertyGridControl1.Refresh()
        ' The custom rows are added before SelectedObject is assigned; each row's field name picks
        ' the Person property it shows.
        CreateRows()
        Dim personInfo As New Person()
        personInfo.User = My.Settings.iUser
        personInfo.Pass = My.Settings.iPass
        personInfo.DBName = My.Settings.iDB
        personInfo.IP = My.Settings.iIP
        personInfo.FormName = My.Settings.myFormLoad
        ' Grid edits change only this Person instance, so My.Settings stays unchanged until Save
        ' is clicked.
        propertyGridControl1.SelectedObject = personInfo
    End Sub
    Private Sub CreateRows()
        ' Each category groups child editor rows; the caption shown differs from the field name
        ' used for lookups.
        Dim categoryData As New CategoryRow("Database Setting")
        propertyGridControl1.Rows.Add(categoryData)
        Dim EditorRowIP As New EditorRow("IP")
        EditorRowIP.Properties.Caption = "IP address"
        categoryData.ChildRows.Add(EditorRowIP)
        Dim EditorRowDBName As New EditorRow("DBName")
        EditorRowDBName.Properties.Caption = "DB Name"
        categoryData.ChildRows.Add(EditorRowDBName)
        Dim categoryinfo As New CategoryRow("Login Database")
        propertyGridControl1.Rows.Add(categoryinfo)
        Dim EditorRowName As New EditorRow("User")
        EditorRowName.Properties.Caption = "User"
        categoryinfo.ChildRows.Add(EditorRowName)
        Dim EditorRowPass As New EditorRow("Pass")
        EditorRowPass.Properties.Caption = "Password"
        categoryinfo.ChildRows.Add(EditorRowPass)
        Dim categoryFrmL As New CategoryRow("Form Load")
        propertyGridControl1.Rows.Add(categoryFrmL)
        Dim EditorRowF As New EditorRow("FormName")
        EditorRowF.Properties.Caption = "Form ID"
        categoryFrmL.ChildRows.Add(EditorRowF)
    End Sub
    Private Sub sbTest_Click(sender As Object, e As EventArgs) Handles sbTest.Click
        ' Every row must hold a non-null value for ToString, and these reads run before the Try
        ' block, so its message handler does not cover them.
        Dim IP As String = propertyGridControl1.GetRowByFieldName("IP").Properties.Value.ToString
        Dim DBName As String = propertyGridControl1.GetRowByFieldName("DBName").Properties.Value.ToString
        Dim User As String = propertyGridControl1.GetRowByFieldName("User").Properties.Value.ToString
        Dim Pass As String = propertyGridControl1.GetRowByFieldName("Pass").Properties.Value.ToString
        Dim builder As New SqlConnectionStringBuilder()
        builder.DataSource = IP
        builder.InitialCatalog = DBName
        ' With this set, the password stays readable in the connection's ConnectionString after it
        ' opens.
        builder.PersistSecurityInfo = True
        builder.UserID = User
        builder.Password = Pass
        Dim MyConn As SqlConnection = New SqlConnection(builder.ConnectionString)
        Try
            ' Opening then closing only checks that the server accepts these credentials, using
            ' the builder's default timeout since none is set here.
            MyConn.Open()
            MyConn.Close()
            XtraMessageBox.Show("Successfully connected to database!")
        Catch ex As Exception
            XtraMessageBox.Show("Cannot connect, Error:" & ex.Message)
        Finally
            ' Runs whether Open succeeded or threw, so the connection is released in both cases.
            MyConn.Dispose()
        End Try
    End Sub
    Private Sub sbSave_Click(sender As Object, e As EventArgs) Handles sbSave.Click
        Dim IP As String = propertyGridControl1.GetRowByFieldName("IP").Properties.Value.ToString
        Dim DBName As String = propertyGridControl1.GetRowByFieldName("DBName").Properties.Value.ToString
        Dim User As String = propertyGridControl1.GetRowByFieldName("User").Properties.Value.ToString
        Dim Pass As String = propertyGridControl1.GetRowByFieldName("Pass").Properties.Value.ToString
        Dim FormName As String = propertyGridControl1.GetRowByFieldName("FormName").Properties.Value.ToString
        Dim builder As New SqlConnectionStringBuilder()
        builder.DataSource = IP
        builder.InitialCatalog = DBName
        builder.PersistSecurityInfo = True
        builder.UserID = User
        builder.Password = Pass
        ' The timeout is in seconds and goes only into the saved string, not into the test
        ' connection.
        builder.ConnectTimeout = 180
        ' The full connection string is stored alongside the separate fields, which are stored
        ' trimmed, except the password, which is stored as entered.
        My.Settings.iConnect = builder.ConnectionString
        My.Settings.iDB = DBName.Trim
        My.Settings.iIP = IP.Trim
        My.Settings.iUser = User.Trim
        My.Settings.iPass = Pass
        My.Settings.myFormLoad = FormName.Trim
        ' Save writes the settings to storage, and Reload then rereads them so the in-memory
        ' values match what was written.
        My.Settings.Save()
        My.Settings.Reload()
        XtraMessageBox.Show("Save Success Please restart application!")
    End Sub
    Private Sub frmSetting_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        Me.Dispose()
    End Sub
#Region "class"
    ''' <summary>
    ''' A plain holder whose five property names are the field names the grid rows and the click
    ''' handlers look up.
    ''' </summary>
    Public Class Person
        Private _User As String
        Private _Pass As String
        Private _IP As String
        Private _DBName As String
        Private _FormName As String
        Public Sub New()
        End Sub
        Public Property User() As String
            Get
                Return _User
            End Get
            Set(value As String)
                _User = value
            End Set
        End Property

        ''' <summary>
        ''' This attribute marks Pass as a password so property editors that honour it show the text
        ''' masked.
        ''' </summary>
        <System.ComponentModel.PasswordPropertyText(True)> _
        Public Property Pass() As String
            Get
                Return _Pass
            End Get
            Set(value As String)
                _Pass = value
            End Set
        End Property

        Public Property IP() As String
            Get
                Return _IP
            End Get
            Set(value As String)
                _IP = value
            End Set
        End Property

        Public Property DBName() As String
            Get
                Return _DBName
            End Get
            Set(value As String)
                _DBName = value
            End Set
        End Property
        Public Property FormName() As String
            Get
                Return _FormName
            End Get
            Set(value As String)
                _FormName = value
            End Set
        End Property
    End Class
#End Region

End Class
