' Temporary smoke test of the build; replaced by the jobs' tests.
Public Class StandInTests
    <Fact>
    Public Sub SampleMailboxLoads()
        Dim app = HostStandIn.Mailbox.Load("sample-mailbox.xml")
        Assert.Equal(2, app.Session.Stores.Count)
    End Sub
End Class
