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
            .Name(pressure) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(13778), StringLookup.r3WcfFkyXc(13798))
            .Name(p20) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(13818), StringLookup.r3WcfFkyXc(13844))
            .Name(p30) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(13870), StringLookup.r3WcfFkyXc(13932))
            .Name(PE4_VapourPressure) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(13976), StringLookup.r3WcfFkyXc(14036))
            .Name(pb) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(14080), StringLookup.r3WcfFkyXc(14142))
            .Name(p60) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(14196), StringLookup.r3WcfFkyXc(14236))
            .Name(p70) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(14276), StringLookup.r3WcfFkyXc(14322))
            .Name(p80) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(14368), StringLookup.r3WcfFkyXc(14454))
            .Name(bubblePoint) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(14518), StringLookup.r3WcfFkyXc(14558))
            ' rs is the property that GasOilRatioProxy reports, so its name appears wherever that
            ' correlation is shown.
            .Name(rs) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(14604), StringLookup.r3WcfFkyXc(14636))
            .Name(PE4_densityUnderSaturated) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(14664), StringLookup.r3WcfFkyXc(14738))
            .Name(PE4_densitySaturated) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(14770), StringLookup.r3WcfFkyXc(14796))
            .Name(PE4_viscosityUnderSaturated) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(14830), StringLookup.r3WcfFkyXc(14916))
            .Name(PE4_viscositySaturated) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(14952), StringLookup.r3WcfFkyXc(15008))
            .Name(PE4_SolidsDepositionEnvelope) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(15026), StringLookup.r3WcfFkyXc(15082))
            .Name(PE4_normalPressureGradient) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(15110), StringLookup.r3WcfFkyXc(15166))
            .Name(PE4_topsideHydrateCurve) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(15184), StringLookup.r3WcfFkyXc(15246))
            .Name(PE4_openTubeTemperatureProfile) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(15286), StringLookup.r3WcfFkyXc(15336))
            .Name(PE4_waterCutCurve) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(15384), StringLookup.r3WcfFkyXc(15416))
            .Name(PE4_holdupCurve) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(15446), StringLookup.r3WcfFkyXc(15500))
            .Name(PE4_dischargeTemperatureProfile) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(15550), StringLookup.r3WcfFkyXc(15612))
            .Name(PE4_pressureLossProfile) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(15672), StringLookup.r3WcfFkyXc(15726))
            .Name(PE4_linepackProfile) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(15766), StringLookup.r3WcfFkyXc(15822))
            .Name(PE4_dischargePressureProfile) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(15852), StringLookup.r3WcfFkyXc(15914))
            .Name(PE4_flowPatternMapHorizontal) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(15972), StringLookup.r3WcfFkyXc(16014))
            .Name(PE4_surgeFlowPortion) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(16042), StringLookup.r3WcfFkyXc(16078))
            .Name(PE4_liquidFlowMap) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(16124), StringLookup.r3WcfFkyXc(16192))
            .Name(PE4_liquidLoadingMap) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(16248), StringLookup.r3WcfFkyXc(16302))
            .Name(PE4_pigTravelVelocity) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(16324), StringLookup.r3WcfFkyXc(16354))
            .Name(PE4_hydrateSuperheat) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(16388), StringLookup.r3WcfFkyXc(16420))
            .Name(PE4_massFlow) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(16452), StringLookup.r3WcfFkyXc(16504))
            .Name(p11) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(16524), StringLookup.r3WcfFkyXc(16598))
            .Name(p12) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(16628), StringLookup.r3WcfFkyXc(16702))
            .Name(p13) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(16732), StringLookup.r3WcfFkyXc(16786))
            .Name(p14) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(16804), StringLookup.r3WcfFkyXc(16860))
            .Name(p15) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(16920), StringLookup.r3WcfFkyXc(16982))
            .Name(asphaltenesProblem) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(17048), StringLookup.r3WcfFkyXc(17084))
            .Name(scaleSettlingProblem) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(17126), StringLookup.r3WcfFkyXc(17156))
            .Name(p22) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(17186), StringLookup.r3WcfFkyXc(17240))
            .Name(p23) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(17266), StringLookup.r3WcfFkyXc(17322))
            .Name(p24) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(17372), StringLookup.r3WcfFkyXc(17434))
            .Name(p25) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(17490), StringLookup.r3WcfFkyXc(17522))
            .Name(p26) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(17554), StringLookup.r3WcfFkyXc(17612))
            .Name(p27) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(17670), StringLookup.r3WcfFkyXc(17728))
            .Name(p28) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(17776), StringLookup.r3WcfFkyXc(17836))
            .Name(p29) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(17880), StringLookup.r3WcfFkyXc(17948))
            .Name(p310) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(18002), StringLookup.r3WcfFkyXc(18040))
            .Name(p311) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(18078), StringLookup.r3WcfFkyXc(18140))
            .Name(p312) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(18188), StringLookup.r3WcfFkyXc(18258))
            .Name(p313) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(18308), StringLookup.r3WcfFkyXc(18380))
            .Name(p314) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(18434), StringLookup.r3WcfFkyXc(18474))
            .Name(p315) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(18512), StringLookup.r3WcfFkyXc(18556))
            .Name(p316) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(18588), StringLookup.r3WcfFkyXc(18652))
            .Name(p317) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(18700), StringLookup.r3WcfFkyXc(18762))
            .Name(p318) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(18814), StringLookup.r3WcfFkyXc(18848))
            .Name(p319) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(18890), StringLookup.r3WcfFkyXc(18926))
            .Name(p321) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(18970), StringLookup.r3WcfFkyXc(19006))
            .Name(p322) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(19050), StringLookup.r3WcfFkyXc(19116))
            .Name(p323) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(19154), StringLookup.r3WcfFkyXc(19226))
            .Name(p33) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(19270), StringLookup.r3WcfFkyXc(19342))
            .Name(p34) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(19376), StringLookup.r3WcfFkyXc(19412))
            .Name(p35) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(19446), StringLookup.r3WcfFkyXc(19486))
            .Name(p36) = UnitsConverter.Loc(StringLookup.r3WcfFkyXc(19526), StringLookup.r3WcfFkyXc(19544))
        End With
#End Region
    End Sub
End Module
End Namespace
