Imports System.Windows.Forms
Imports Xunit

' frmSignDocument: the main window's e-sign on a PDF of the grid; the signer's name is
' placed on the page and saved: the document's next version holds the signed content.
Public Class FormsNZ_SG_SignDocument
    ' A throw-away certificate "CN=Test Signer" with its key, password "secret" (as in the in-house libraries' tests).
    Const TestPfx As String = "MIIF/QIBAzCCBccGCSqGSIb3DQEHAaCCBbgEggW0MIIFsDCCAq8GCSqGSIb3DQEHBqCCAqAwggKcAgEAMIIClQYJKoZIhvcNAQcBMBwGCiqGSIb3DQEMAQMwDgQIvCCZKfF1CY0CAggAgIICaNPSubGgiD7YyYkms+T9W/U5+bh/jkJ2ZaUycDxt/OETAIwFTb630c9KgQdvsM2OwK2W/MQTDxlKEV4aIdMGXsZVZXD+sFQ3O6tmERaQmwXXAqzJ+NLfqd/m2rPWRCWWaLZPegF6XVYFEMEZVzg3AwBFzwfTpE/DV3dlIQ0aOXoyejhS57R3BZPzagH95Yejn9pmCAc9OUS3VIrKh0/H/kf11ypQ1v1OrNx890JoX97LNQs9fnv6Ik+NqK4Du24edkQcgqIxE0W/2PLdwKpraeaHMXcGJUwuf0132ajK1wUdVg0vsYryoBlAHjSqpHULu7nNymTjmVwbpTDsH6fQh9hrHLv3Z9mMENCEwBdsjVxHRdbBiQrGMyt4xxz+fO2V6AOSTiMeM8rlLZLjuwb6daHYsLQNZdU6rZylntRDvSjweV40aKSObAT9BYpn8fULmJ8AuaMPfaMAKwnlgdHG/0m+Pq0SSm1ysvshuXUEi4f1VZwRS6dMff7mJ0KnUOWbjIfGBoYBVKKuXmPR2xcbi95U/aW+elQ3k8hrdHYgrfqX/3cJ139C2iEgWiRR5O3OeQBWKpZdn+V6WBjd812c3K5JgXbSJdsITQ/brzY0MmFU+8vVNBpYNJh9kNolvLWg1QH5w3KHw/QhLLoSoXfw+pPDZbVhWMhmuiqkhAvOq3JiFol5jYWIYaEdx4XqKcayM77vIi4ZSWWUfZPQOIT9A7Ah3+mQskyWMi6vxpxF4YPWRN2uHqbPWdzo9hM16OGdNVjIPwX9giJTdhcL4CGVs+8I97bc07qG/gpzQqr3McoZnK+NYwuMd/cwggL5BgkqhkiG9w0BBwGgggLqBIIC5jCCAuIwggLeBgsqhkiG9w0BDAoBAqCCAqYwggKiMBwGCiqGSIb3DQEMAQMwDgQI5YK15ox0qwcCAggABIICgK3jSEOr/9TCrYqjcz3eHSMBpBtqQ2Gt8DoSXdV3f+5/HjgL53Ek7AvZW4FN12bCU6uaEwfFq2knZUQT5+d4Pc4n5FQwgUUIlO5xhfgGy5+rav5lQYn+BaCiJj79nbTs7qzKkir7Sg6pdEsPhu7lj8Hc/CbyuR9V6Q0WbaOeVm4dKVuh8CgicEdWRBVVbJiY4Vb9Pzl7l6AOdIVxeTK3tLKWtPbIR5yvZTS+Fxyorxp72ex4rapfKAGDv0cbnA3YwVggikokJ9Kscf4x8ABkiTsovmlATq2G4j6CBJIxwUtSyxYG3Mhzg8n6cvi/kXQDaTNpJ8Ine4Sw/iQhsum1pdfKOHX+vHAM/pHsftyt7e5OTrzA2QoRJOrgZh86zF0o7s52JcCs3HvMsr2B48YP5tYZefUKVX725etVKDep2PG2p5Z4+ll1WtBa97tSXzliGYCebJscVJhZxvcEg+4/cMynne++yDykRjlU9LY4maF04np0gLQdgzBz5ETdb5/Piueke49HWZucAAJz3Ie3A/XPN8f5i0G7wNxcgpJujb+zCkD8QO2Z24lDfHnMR7BKouNuWUWkMiTTiI3tA2u8Qsl4LO8I53N+dxfG6JGraRB1n1aeqTsbuN6uxnQqkcn+WpoNgJ1iabRwGmUeSi0cOkjeiasA243/P/KAk7panGMI3+Nxff2JOXpz7Ce2QM6G4g6rMUiVHBmoKp3dnMvNFpo3TnVWpFs7dNA0c12W88iECh0MJOP07s/x6F/sLCA6M2Q7EfNWt320qJ9uB+baoAWaVrEImCEXjtM6taQuuFeYjGQJju6Zf/ojfetHOJvYjguyVh1m6Cz6dVwWQvJtAyExJTAjBgkqhkiG9w0BCRUxFgQUZdKxYDKV8GCAFJMWwFzc5+CULWEwLTAhMAkGBSsOAwIaBQAEFHVyU+4xlWGPXJGUP/tKHPLVDbEsBAiFulDiFBSB1w=="

    ''' <summary>The administrator's certificate (CERTIFICATES, STATUS 0) the signing window signs with.</summary>
    Friend Shared Sub OwnCertificate()
        Exec("DELETE FROM CERTIFICATES WHERE USERID = 'UR0001'")
        Exec("INSERT INTO CERTIFICATES (USERID, CRTNO, PFXFILE, PASSWORD, COMMONNAME, EMAIL_ADD, STATUS) VALUES ('UR0001', '1', @P, @W, 'Test Signer', 'admin@example.com', 0)",
             "P", Convert.FromBase64String(TestPfx), "W", DVCommon.ModMain.EncryptString("secret"))
    End Sub

    <Fact>
    Public Sub ASignedPdfIsSavedAsTheDocumentsNextVersion()
        Using w As New MainBWindow("Sign")
            OwnCertificate()
            Dim original As Byte() = IO.File.ReadAllBytes(NewPdf("contract"))
            Dim strId As String = w.AddDocument(Unique("Contract").Replace(" ", "_") & ".pdf", original)
            w.ShowCabinet(1)
            w.SelectDocument(strId)
            Dim blnShown As Boolean
            OnDialog("frmSignDocument") =
                Sub(f)
                    Dim frm As ZenriMex.frmSignDocument = CType(f, ZenriMex.frmSignDocument)
                    blnShown = True
                    frm.btnmyFullname.PerformClick()
                    GetType(Control).GetMethod("OnMouseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).
                        Invoke(frm.GdViewerSign, {New MouseEventArgs(MouseButtons.Left, 1, 60, 60, 0)})
                    frm.BeginInvoke(New Action(Sub() frm.btnSave.PerformClick()))
                End Sub
            w.Frm.tbtnesign.PerformClick()
            Assert.True(blnShown)
            Assert.Empty(Messages)
            Assert.Equal("2", Scalar("SELECT VERSIONS FROM CONTAINER WHERE FILEID = @ID", "ID", strId))
            Dim signed As Byte() = CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM CONTAINER WHERE FILEID = @ID", New ArrayList From {"ID"}, New ArrayList From {strId}, True), Byte())
            Assert.NotEqual(original, signed)
            Assert.Contains("/ByteRange", Text.Encoding.GetEncoding(28591).GetString(signed))
            ' the first version keeps the original, and the document is checked in again
            Assert.Equal(original, CType(ZenriMex.MainModule.objDB.cmdExecuteScalar("SELECT DOCUMENT FROM FILEVERSION WHERE FILEID = @ID", New ArrayList From {"ID"}, New ArrayList From {strId & "V0001"}, True), Byte()))
            Assert.Equal("0", Scalar("SELECT COALESCE(CHECKOUTFLG, 0) FROM CONTAINER WHERE FILEID = @ID", "ID", strId))
            Exec("DELETE FROM CERTIFICATES WHERE USERID = 'UR0001'")
        End Using
    End Sub
End Class
