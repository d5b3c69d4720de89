Imports Xunit

Namespace Global.Server_Application

    ''' <summary>A call from the server manager's namespace gets the server manager's text of a code.</summary>
    Public Class ServerMessageTests

        <Fact>
        Public Sub Message_GivesTheServerManagersOwnTextOfACode()
            Assert.Equal("Please choose a profile and an export type.", DVCommon.ModMain.Message("A268"))
            Assert.Equal("You do not have the rights to do this.", DVCommon.ModMain.Message("A49"))
        End Sub

    End Class

End Namespace
