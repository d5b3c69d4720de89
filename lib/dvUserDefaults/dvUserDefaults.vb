Imports System.Xml
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid
Imports DevExpress.XtraGrid.Views.Grid
Imports MelranexBL.MelranexUserSettings

''' <summary>
''' The settings a new user starts from (SETTING.USERSETTING_XML, row 1: one TAG per setting code,
''' a TABLE tag holding ITEMs by KEY). InitiateUserDefault lists every setting code with its default
''' value (and each item of a table setting); the values are edited in the grid and Save writes the
''' changed document back. Without a ConnectionString the program's own connection is used.
''' </summary>
Public Class dvUserDefaults
    Inherits XtraUserControl

    ''' <summary>The program hosting the control (the numbers of the user controls' UseAt).</summary>
    Public Enum UseAt
        Server = 1
        [Single] = 4
    End Enum

    Private ReadOnly gdDefaults As GridControl
    Private ReadOnly gvDefaults As GridView
    Private WithEvents btnSave As SimpleButton
    Private dtDefaults As DataTable

    Public Property ConnectionString As String
    Public Property ControlUseAt As UseAt = UseAt.Server

    Public Sub New()
        gdDefaults = New GridControl With {.Dock = DockStyle.Fill}
        gvDefaults = New GridView(gdDefaults)
        gdDefaults.MainView = gvDefaults
        gvDefaults.OptionsView.ShowGroupPanel = False
        Dim pnlButtons As New PanelControl With {.Dock = DockStyle.Bottom, .Height = 30}
        btnSave = New SimpleButton With {.Text = "Save", .Dock = DockStyle.Right, .Width = 80}
        pnlButtons.Controls.Add(btnSave)
        Controls.Add(gdDefaults)
        Controls.Add(pnlButtons)
        Size = New Size(520, 400)
    End Sub

    Private Function OpenDB() As ParamDatabase
        Return New ParamDatabase(If(String.IsNullOrEmpty(ConnectionString), DVCommon.ModMain.connectionString, ConnectionString))
    End Function

    Private Function LoadDocument(ByVal db As ParamDatabase) As XmlDocument
        Dim doc As New XmlDocument
        Dim strXml As String = Convert.ToString(db.Value("SELECT USERSETTING_XML FROM SETTING WHERE SR_NO = @SR", "@SR", 1))
        If strXml = "" Then doc.AppendChild(doc.CreateElement("USERSETTINGS")) Else doc.LoadXml(strXml)
        Return doc
    End Function

    ''' <summary>Lists the setting codes with the defaults stored now.</summary>
    Public Sub InitiateUserDefault()
        Try
            dtDefaults = New DataTable("DEFAULTS")
            dtDefaults.Columns.Add("CODE", GetType(Integer))
            dtDefaults.Columns.Add("SETTING", GetType(String))
            dtDefaults.Columns.Add("KEY", GetType(String))
            dtDefaults.Columns.Add("VALUE", GetType(String))
            Dim doc As XmlDocument
            Using db As ParamDatabase = OpenDB()
                doc = LoadDocument(db)
            End Using
            For Each code As Integer In [Enum].GetValues(GetType(UserSettings.UserProperty)).Cast(Of Integer).Distinct.OrderBy(Function(c) c)
                Dim strName As String = String.Join(" / ", [Enum].GetNames(GetType(UserSettings.UserProperty)).Where(Function(n) CInt([Enum].Parse(GetType(UserSettings.UserProperty), n)) = code))
                Dim tag As XmlElement = CType(doc.DocumentElement.SelectSingleNode("TAG[@CODE='" & code & "']"), XmlElement)
                If tag IsNot Nothing AndAlso tag.GetAttribute("TYPE") = "TABLE" Then
                    For Each item As XmlElement In tag.SelectNodes("ITEM")
                        dtDefaults.Rows.Add(code, strName, item.GetAttribute("KEY"), item.InnerText)
                    Next
                ElseIf tag Is Nothing OrElse tag.GetAttribute("TYPE") = "" Then
                    dtDefaults.Rows.Add(code, strName, DBNull.Value, If(tag Is Nothing, "", tag.InnerText))
                End If
            Next
            dtDefaults.AcceptChanges()
            gdDefaults.DataSource = dtDefaults
            gvDefaults.PopulateColumns()
            For Each strCol As String In {"CODE", "SETTING", "KEY"}
                gvDefaults.Columns(strCol).OptionsColumn.AllowEdit = False
            Next
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSave.Click
        Try
            gvDefaults.CloseEditor()
            gvDefaults.UpdateCurrentRow()
            SaveDefaults()
            XtraMessageBox.Show(FindForm, "The user defaults are saved.", If(ControlUseAt = UseAt.Server, strDVTitleServer, strDVTitleClient), MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then MsgBox(ex.ToString)
        End Try
    End Sub

    ''' <summary>Writes the changed values into the stored document; an emptied plain setting is removed.</summary>
    Friend Sub SaveDefaults()
        If dtDefaults Is Nothing Then Exit Sub
        Using db As ParamDatabase = OpenDB()
            Dim doc As XmlDocument = LoadDocument(db)
            For Each dr As DataRow In dtDefaults.Rows
                If dr.RowState <> DataRowState.Modified Then Continue For
                Dim tag As XmlElement = CType(doc.DocumentElement.SelectSingleNode("TAG[@CODE='" & CInt(dr("CODE")) & "']"), XmlElement)
                Dim strValue As String = dr("VALUE").ToString
                If Not IsDBNull(dr("KEY")) Then
                    For Each item As XmlElement In tag.SelectNodes("ITEM")
                        If item.GetAttribute("KEY") = dr("KEY").ToString Then item.InnerText = strValue
                    Next
                ElseIf strValue = "" Then
                    If tag IsNot Nothing Then doc.DocumentElement.RemoveChild(tag)
                Else
                    If tag Is Nothing Then
                        tag = doc.CreateElement("TAG")
                        tag.SetAttribute("CODE", CInt(dr("CODE")).ToString)
                        doc.DocumentElement.AppendChild(tag)
                    End If
                    tag.InnerText = strValue
                End If
            Next
            db.Execute("UPDATE SETTING SET USERSETTING_XML = @XML WHERE SR_NO = @SR", "@XML", doc.OuterXml, "@SR", 1)
        End Using
        dtDefaults.AcceptChanges()
    End Sub

End Class
