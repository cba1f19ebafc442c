Imports VisualPVTCore, VisualPVTCore.PVTEnum
Imports Localization

Namespace FluidLocalization
''' <summary>
''' Gives each fluid property its localized display name.
''' </summary>
Module FluidNameLocalizer
    ''' <summary>
    ''' Overwrites the Name of every property listed below in place on the given Fluids, so calling
    ''' it again replaces the earlier names. Properties not listed keep whatever name they already
    ''' had.
    ''' </summary>
    Sub LocalizeFluidNames(ByVal e As Fluids)
#Region "names"
        ' e must not be Nothing; otherwise the first assignment throws a NullReferenceException.
        With e
            ' Each line passes two StringLookup indices to UnitsConverter.Loc. The indices rise
            ' steadily down the list and no index appears twice, so each property draws on its own
            ' pair of entries. Copying a line without changing both indices would show another
            ' property's text.
            .Name(pressure) = UnitsConverter.Loc(StringLookup.GetString(13778), StringLookup.GetString(13798))
            ' With the StringLookup shown in this program, GetString(13818) returns "#13818" and
            ' GetString(13844) returns "#13844". The name p20 receives is therefore whatever Loc
            ' builds from those two placeholder strings, and every line in this block works the
            ' same way with its own pair.
            .Name(p20) = UnitsConverter.Loc(StringLookup.GetString(13818), StringLookup.GetString(13844))
            .Name(p30) = UnitsConverter.Loc(StringLookup.GetString(13870), StringLookup.GetString(13932))
            .Name(PE4_VapourPressure) = UnitsConverter.Loc(StringLookup.GetString(13976), StringLookup.GetString(14036))
            .Name(pb) = UnitsConverter.Loc(StringLookup.GetString(14080), StringLookup.GetString(14142))
            .Name(p60) = UnitsConverter.Loc(StringLookup.GetString(14196), StringLookup.GetString(14236))
            .Name(p70) = UnitsConverter.Loc(StringLookup.GetString(14276), StringLookup.GetString(14322))
            .Name(p80) = UnitsConverter.Loc(StringLookup.GetString(14368), StringLookup.GetString(14454))
            .Name(bubblePoint) = UnitsConverter.Loc(StringLookup.GetString(14518), StringLookup.GetString(14558))
            ' rs is the property that GasOilRatioProxy reports, so its name appears wherever that
            ' correlation is shown.
            .Name(rs) = UnitsConverter.Loc(StringLookup.GetString(14604), StringLookup.GetString(14636))
            .Name(PE4_densityUnderSaturated) = UnitsConverter.Loc(StringLookup.GetString(14664), StringLookup.GetString(14738))
            .Name(PE4_densitySaturated) = UnitsConverter.Loc(StringLookup.GetString(14770), StringLookup.GetString(14796))
            .Name(PE4_viscosityUnderSaturated) = UnitsConverter.Loc(StringLookup.GetString(14830), StringLookup.GetString(14916))
            ' OilViscosityBy passes this same member, PE4_viscositySaturated, to its base
            ' constructor together with its own "Viscosity by tests" text. This line sets the
            ' fluid's name for that member, not the correlation's own name.
            .Name(PE4_viscositySaturated) = UnitsConverter.Loc(StringLookup.GetString(14952), StringLookup.GetString(15008))
            .Name(PE4_SolidsDepositionEnvelope) = UnitsConverter.Loc(StringLookup.GetString(15026), StringLookup.GetString(15082))
            .Name(PE4_normalPressureGradient) = UnitsConverter.Loc(StringLookup.GetString(15110), StringLookup.GetString(15166))
            .Name(PE4_topsideHydrateCurve) = UnitsConverter.Loc(StringLookup.GetString(15184), StringLookup.GetString(15246))
            .Name(PE4_openTubeTemperatureProfile) = UnitsConverter.Loc(StringLookup.GetString(15286), StringLookup.GetString(15336))
            .Name(PE4_waterCutCurve) = UnitsConverter.Loc(StringLookup.GetString(15384), StringLookup.GetString(15416))
            .Name(PE4_holdupCurve) = UnitsConverter.Loc(StringLookup.GetString(15446), StringLookup.GetString(15500))
            .Name(PE4_dischargeTemperatureProfile) = UnitsConverter.Loc(StringLookup.GetString(15550), StringLookup.GetString(15612))
            .Name(PE4_pressureLossProfile) = UnitsConverter.Loc(StringLookup.GetString(15672), StringLookup.GetString(15726))
            .Name(PE4_linepackProfile) = UnitsConverter.Loc(StringLookup.GetString(15766), StringLookup.GetString(15822))
            .Name(PE4_dischargePressureProfile) = UnitsConverter.Loc(StringLookup.GetString(15852), StringLookup.GetString(15914))
            .Name(PE4_flowPatternMapHorizontal) = UnitsConverter.Loc(StringLookup.GetString(15972), StringLookup.GetString(16014))
            .Name(PE4_surgeFlowPortion) = UnitsConverter.Loc(StringLookup.GetString(16042), StringLookup.GetString(16078))
            .Name(PE4_liquidFlowMap) = UnitsConverter.Loc(StringLookup.GetString(16124), StringLookup.GetString(16192))
            .Name(PE4_liquidLoadingMap) = UnitsConverter.Loc(StringLookup.GetString(16248), StringLookup.GetString(16302))
            .Name(PE4_pigTravelVelocity) = UnitsConverter.Loc(StringLookup.GetString(16324), StringLookup.GetString(16354))
            .Name(PE4_hydrateSuperheat) = UnitsConverter.Loc(StringLookup.GetString(16388), StringLookup.GetString(16420))
            .Name(PE4_massFlow) = UnitsConverter.Loc(StringLookup.GetString(16452), StringLookup.GetString(16504))
            ' The p-numbered members are used exactly as PVTEnum names them. Each one keeps a
            ' separate pair of indices, even where the names run on in sequence, as p11 to p15 do.
            .Name(p11) = UnitsConverter.Loc(StringLookup.GetString(16524), StringLookup.GetString(16598))
            .Name(p12) = UnitsConverter.Loc(StringLookup.GetString(16628), StringLookup.GetString(16702))
            .Name(p13) = UnitsConverter.Loc(StringLookup.GetString(16732), StringLookup.GetString(16786))
            .Name(p14) = UnitsConverter.Loc(StringLookup.GetString(16804), StringLookup.GetString(16860))
            .Name(p15) = UnitsConverter.Loc(StringLookup.GetString(16920), StringLookup.GetString(16982))
            .Name(asphaltenesProblem) = UnitsConverter.Loc(StringLookup.GetString(17048), StringLookup.GetString(17084))
            .Name(scaleSettlingProblem) = UnitsConverter.Loc(StringLookup.GetString(17126), StringLookup.GetString(17156))
            .Name(p22) = UnitsConverter.Loc(StringLookup.GetString(17186), StringLookup.GetString(17240))
            .Name(p23) = UnitsConverter.Loc(StringLookup.GetString(17266), StringLookup.GetString(17322))
            .Name(p24) = UnitsConverter.Loc(StringLookup.GetString(17372), StringLookup.GetString(17434))
            .Name(p25) = UnitsConverter.Loc(StringLookup.GetString(17490), StringLookup.GetString(17522))
            .Name(p26) = UnitsConverter.Loc(StringLookup.GetString(17554), StringLookup.GetString(17612))
            .Name(p27) = UnitsConverter.Loc(StringLookup.GetString(17670), StringLookup.GetString(17728))
            .Name(p28) = UnitsConverter.Loc(StringLookup.GetString(17776), StringLookup.GetString(17836))
            .Name(p29) = UnitsConverter.Loc(StringLookup.GetString(17880), StringLookup.GetString(17948))
            .Name(p310) = UnitsConverter.Loc(StringLookup.GetString(18002), StringLookup.GetString(18040))
            .Name(p311) = UnitsConverter.Loc(StringLookup.GetString(18078), StringLookup.GetString(18140))
            .Name(p312) = UnitsConverter.Loc(StringLookup.GetString(18188), StringLookup.GetString(18258))
            .Name(p313) = UnitsConverter.Loc(StringLookup.GetString(18308), StringLookup.GetString(18380))
            .Name(p314) = UnitsConverter.Loc(StringLookup.GetString(18434), StringLookup.GetString(18474))
            .Name(p315) = UnitsConverter.Loc(StringLookup.GetString(18512), StringLookup.GetString(18556))
            .Name(p316) = UnitsConverter.Loc(StringLookup.GetString(18588), StringLookup.GetString(18652))
            .Name(p317) = UnitsConverter.Loc(StringLookup.GetString(18700), StringLookup.GetString(18762))
            .Name(p318) = UnitsConverter.Loc(StringLookup.GetString(18814), StringLookup.GetString(18848))
            .Name(p319) = UnitsConverter.Loc(StringLookup.GetString(18890), StringLookup.GetString(18926))
            ' The list jumps from p319 to p321, so p320, if PVTEnum has such a member, is not
            ' assigned here and keeps whatever name it had before this call.
            .Name(p321) = UnitsConverter.Loc(StringLookup.GetString(18970), StringLookup.GetString(19006))
            .Name(p322) = UnitsConverter.Loc(StringLookup.GetString(19050), StringLookup.GetString(19116))
            .Name(p323) = UnitsConverter.Loc(StringLookup.GetString(19154), StringLookup.GetString(19226))
            .Name(p33) = UnitsConverter.Loc(StringLookup.GetString(19270), StringLookup.GetString(19342))
            .Name(p34) = UnitsConverter.Loc(StringLookup.GetString(19376), StringLookup.GetString(19412))
            .Name(p35) = UnitsConverter.Loc(StringLookup.GetString(19446), StringLookup.GetString(19486))
            ' This pair ends the run, and 19544 is the largest index the method uses, so no index
            ' above it is drawn on by these lines.
            .Name(p36) = UnitsConverter.Loc(StringLookup.GetString(19526), StringLookup.GetString(19544))
        End With
#End Region
    End Sub
End Module
End Namespace
