' Records a new file version by passing an upper-cased operation and status, the source and
' destination file IDs and the current user to the NEWFILEVERSION stored procedure. The extension,
' document and hash parameters are sent as database nulls. A private helper reads the VERSIONS
' value of one CONTAINER row. Both methods log any exception, show it when show_error is set, and
' rethrow it.
Imports System.Data.SqlClient
Imports DevExpress.XtraEditors
Imports DVCommon

Public Class clsVer_Audit
    Dim sqlStr As String
    Public Function Addversion4(ByVal destFileid As String, ByVal srcFileID As String, ByVal strOpeariton As String, ByVal strFile_Status As String) As String
        Try


            ' The five argument lists are parallel: entry i of each describes the same procedure
            ' parameter, so every parameter must be added to all five at the same position.
            Dim lstCond As New ArrayList
            Dim lstPara, lstParavalue As New ArrayList
            Dim lstParaType As New ArrayList
            Dim lstParaSize As New ArrayList
            Dim lstRetrunvalues As New ArrayList
            strOpeariton.ToUpper(Cl_En)
            lstPara.Add("OPERATION")
            ' Upper-casing uses the Cl_En culture, so 'checkin' is always sent as 'CHECKIN'
            ' whatever the machine's culture.
            lstParavalue.Add(strOpeariton.ToUpper(Cl_En))
            lstCond.Add(1)
            lstParaType.Add(SqlDbType.VarChar)
            lstParaSize.Add(10)

            lstPara.Add("FILE_STATUS")
            lstParavalue.Add(strFile_Status.ToUpper(Cl_En))
            lstCond.Add(1)
            lstParaType.Add(SqlDbType.VarChar)
            lstParaSize.Add(10)

            lstPara.Add("SRCFILEID")
            lstParavalue.Add(srcFileID)
            lstCond.Add(1)
            lstParaType.Add(SqlDbType.Char)
            lstParaSize.Add(15)

            lstPara.Add("DESTFILEID")
            lstParavalue.Add(destFileid)
            lstCond.Add(1)
            lstParaType.Add(SqlDbType.Char)
            lstParaSize.Add(10)

            lstPara.Add("CURRENTUSER")
            ' The user comes from strUserId rather than from an argument of this method.
            lstParavalue.Add(strUserId)
            lstCond.Add(1)
            lstParaType.Add(SqlDbType.Char)
            lstParaSize.Add(6)

            lstPara.Add("SAVEASEXTNAME")
            ' This call carries no file content: the extension, both documents and the hash are
            ' all DBNull, and the binary types are given size 0.
            lstParavalue.Add(DBNull.Value)
            lstCond.Add(1)
            lstParaType.Add(SqlDbType.NVarChar)
            lstParaSize.Add(255)

            lstPara.Add("SAVEASDOCUMENT")
            lstParavalue.Add(DBNull.Value)
            lstCond.Add(1)
            lstParaType.Add(SqlDbType.VarBinary)
            lstParaSize.Add(0)

            lstPara.Add("UPDATEDDOCUMENT")
            lstParavalue.Add(DBNull.Value)
            lstCond.Add(1)
            lstParaType.Add(SqlDbType.VarBinary)
            lstParaSize.Add(0)

            lstPara.Add("HASHCODEB")
            lstParavalue.Add(DBNull.Value)
            lstCond.Add(1)
            lstParaType.Add(SqlDbType.Binary)
            lstParaSize.Add(0)

            objDB.storeProcedureNonQuery("NEWFILEVERSION", lstPara, lstParavalue, lstCond, lstRetrunvalues, lstParaType, lstParaSize)
            lstPara.Clear()
            lstParavalue.Clear()
            lstCond.Clear()
            lstParaType.Clear()
            lstParaSize.Clear()
            lstRetrunvalues.Clear()
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                XtraMessageBox.Show(ex.ToString)
            End If
            ' Rethrowing means callers still see the failure after it has been logged and
            ' optionally shown.
            Throw ex
        End Try
    End Function

    Private Function GetmaxVersion(ByVal fileid As String) As Integer
        Try
            ' Single quotes are doubled so the ID stays one SQL literal, e.g. AB'1 becomes
            ' 'AB''1'. A Nothing ID queries for an empty string.
            sqlStr = "SELECT VERSIONS FROM CONTAINER WHERE FILEID ='" & If(fileid, "").Replace("'", "''") & "'"
            ' If the scalar cannot be converted to Integer, CInt throws and the handler below logs
            ' and rethrows.
            Return CInt(objDB.cmdExecuteScalar(sqlStr, False))
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error Then
                XtraMessageBox.Show(ex.ToString)
            End If
            Throw ex
        End Try

    End Function
End Class
