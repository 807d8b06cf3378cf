<TestFixture>
Public Class StartTests
    <Test>
    Sub OpensWithSettingsPanelAndAdaptersListedWhenNoAdapterIsSaved()
        Using f = Window.Open()
            Assert.That(f.butSettings.Text, [Is].EqualTo("˄ Settings"))
            Assert.That(f.Panel1.Visible)
            Assert.That(f.cboNIC.Items, Has.Member("lo"))
        End Using
    End Sub
End Class
