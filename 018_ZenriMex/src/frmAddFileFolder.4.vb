' Checks that the multi-valued properties of dynamic-folder ("DF") source entries hold matching
' numbers of values. For each SOURCE row marked DF, it reads the loaded profile's PROPERTIES and
' FILEDETAILS tables. Counts are compared only when the profile uses a dynamic path and
' isMultipleProperties reports several properties for that source path. Only properties named in
' the profile's DYNLOC or FLNAME mapping formats are compared, so the value counts that build the
' dynamic location or file name must agree.
Imports DevExpress.XtraTreeList.Nodes, DevExpress.XtraTreeList
Imports DevExpress.XtraReports.UI
Imports DevExpress.XtraPrinting
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Permissions
Imports DVCommon.ModMain
Imports DevExpress.XtraEditors
Imports DevExpress.XtraEditors.Repository
Imports DevExpress.Utils
Imports DevExpress.Utils.Drawing
Imports DevExpress.Utils.Text
Imports DevExpress.XtraEditors.ViewInfo
Imports DevExpress.XtraEditors.Drawing
Imports MelranexBL.DVSecurity

Partial Public Class frmAddFileFolder
    Inherits DevExpress.XtraEditors.XtraForm

    ''' <summary>
    ''' Returns True when every compared DF property has the same number of values and False at the
    ''' first mismatch. Because the function ends without an explicit return after a caught
    ''' exception, it also yields False then.
    ''' </summary>
    Private Function IsMultiplePropValuesAssigned() As Boolean
        Try
            For Each srcRow As DataRow In dsTree.Tables("SOURCE").Rows

                If srcRow("FILEFOLDER").ToString = "DF" Then

                    Dim dfRow = (From item In PropProf.dsFl_Prof.Tables("PROPERTIES")
                             Where item("FILEFOLDER") = "DF" Select item).ToList()

                    Dim blnMultiple As Boolean = False
                    Dim lastCount As Integer = 1
                    If dfRow.Count > 0 Then
                        Dim fDetailRow = (From item In PropProf.dsFl_Prof.TableS("FILEDETAILS")
                            Where item("FILEFOLDER") = "DF" Select item).ToList()

                        If fDetailRow.Count > 0 Then
                            ' The flag is compared as upper-case text, so stored values such as
                            ' "True" or "true" both turn the check on.
                            If fDetailRow(0)("BLNDYNPATH").ToString.ToUpperInvariant = "TRUE" Then
                                blnMultiple = PropProf.isMultipleProperties(srcRow("PATH"), lastCount)
                            End If
                        End If

                        If blnMultiple Then

                            Dim lstPropDf = (From item In PropProf.dsFl_Prof.Tables("PROPERTIES")
                                                   Where item("FILEFOLDER") = "DF" Select item("PROPERTYID")).Distinct

                            ' The profile ID comes from the first DF property row, with quotes
                            ' doubled so that it fits inside the SQL string literal.
                            Dim dtPropMap As DataTable = objDB.cmdDataTable("SELECT PROFILEID,MAPPEDTO,FORMAT,MAPID,LOCKED,FORMATNAME FROM PROFILEPROPMAPPING WHERE PROFILEID='" + dfRow(0)("PROFILEID").ToString.Replace("'", "''") + "'")
                            ' -1 means no baseline count has been taken yet for this source row,
                            ' and the first matching property sets it.
                            Dim prevValue As Integer = -1
                            For Each strPropDF As String In lstPropDf
                                For Each dr As DataRow In dtPropMap.Rows
                                    If dr("MAPPEDTO") = "DYNLOC" Or dr("MAPPEDTO") = "FLNAME" Then
                                        If dr("FORMAT").ToString.Contains(strPropDF) Then
                                            Dim valueCountRow = (From item In PropProf.dsFl_Prof.Tables("PROPERTIES")
                                                   Where item("FILEFOLDER") = "DF" And item("PROPERTYID") = strPropDF).ToList
                                            If prevValue = -1 Then
                                                prevValue = valueCountRow.Count
                                            Else
                                                ' After the baseline is set, a property with no
                                                ' values is skipped rather than treated as a
                                                ' mismatch: counts 3, 0, 3 pass, while 3, 3, 2
                                                ' return False at the third.
                                                If valueCountRow.Count > 0 Then
                                                    If prevValue <> valueCountRow.Count Then
                                                        Return False
                                                    End If
                                                End If

                                            End If
                                        End If

                                    End If
                                Next
                            Next
                        End If
                    End If
                End If
            Next
            ' Reached when no DF source needed checking or every compared count matched.
            Return True
        Catch ex As Exception
            WriteLog(ex.ToString)
            If show_error = True Then
                MsgBox(ex.ToString)
            End If
        End Try
    End Function

End Class
