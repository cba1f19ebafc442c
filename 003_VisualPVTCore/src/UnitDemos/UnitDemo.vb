Namespace UnitDemos
Module UnitDemo

    Sub ShowUnitsDemo()
        VisualPVTCore.UnitsConverter.RestoreDefaultUnits()
        Dim u As New VisualPVTCore.Units("")
        ' Each ';'-separated entry follows the name~mult~offset form that Unit uses.
        u.FromString("psia~1~14.69598;psig~1~0;MPa~145.0377~0;kPa~0.1450377~0;Pa~0.0001450377~0;mmHg~1.933678~-50;Torr~1.936~0;at~14.22344~0;bar~14.50377~0")

        MsgBox(u.ToString)
    End Sub

End Module
End Namespace
