Namespace UnitDemos
Module UnitDemo

    Sub ShowUnitsDemo()
        VisualPVTCore.UnitsConverter.RestoreDefaultUnits()
        Dim u As New VisualPVTCore.Units("")
        ' After the group name, each '|'-separated entry follows the name~mult~offset form that Unit
        ' uses. The base is psia; psig reads 14.69598 psi less.
        u.FromString("Pressure|psia~1~0|psig~1~-14.69598|MPa~145.0377~0|kPa~0.1450377~0|Pa~0.0001450377~0|mmHg~0.01933678~0|Torr~0.01933678~0|at~14.22334~0|bar~14.50377~0|")

        MsgBox(u.ToString)
    End Sub

End Module
End Namespace
