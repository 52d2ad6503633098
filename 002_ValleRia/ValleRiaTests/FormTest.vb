' Form1 is one window for the whole run, so the tests take their turns.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Each test of Form1 starts on the cover with the settings of database1.sql.</summary>
Public MustInherit Class FormTest
    Protected Sub New()
        Ui.Reset()
    End Sub
End Class
