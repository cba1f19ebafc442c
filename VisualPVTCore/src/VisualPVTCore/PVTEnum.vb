Namespace VisualPVTCore
''' <summary>
''' One member per fluid property. The values run from 0 without gaps, so each member is also the
''' index of its Value in Fluids.
''' </summary>
Public Enum PVTEnum
    ''' <summary>
    ''' The explicit 0 sets where numbering starts, and each later member takes one more than the
    ''' member above. Inserting, removing or reordering a member therefore shifts the value, and so
    ''' the Fluids index, of every member after it. Only this member begins with EnumPrefix.
    ''' </summary>
    pvtPoint = 0
    Pressure
    p20
    p30
    PE4_VapourPressure
    Pb
    p60
    p70
    p80
    bubblePoint
    Rs
    PE4_densityUnderSaturated
    PE4_densitySaturated
    PE4_viscosityUnderSaturated
    PE4_viscositySaturated
    PE4_SolidsDepositionEnvelope
    PE4_normalPressureGradient
    PE4_topsideHydrateCurve
    PE4_openTubeTemperatureProfile
    PE4_waterCutCurve
    PE4_holdupCurve
    PE4_dischargeTemperatureProfile
    PE4_pressureLossProfile
    PE4_linepackProfile
    PE4_dischargePressureProfile
    PE4_flowPatternMapHorizontal
    PE4_surgeFlowPortion
    PE4_liquidFlowMap
    PE4_liquidLoadingMap
    PE4_pigTravelVelocity
    PE4_hydrateSuperheat
    PE4_massFlow
    p11
    p12
    p13
    p14
    p15
    asphaltenesProblem
    scaleSettlingProblem
    p22
    p23
    p24
    p25
    p26
    p27
    p28
    p29
    p310
    p311
    p312
    p313
    p314
    p315
    p316
    p317
    p318
    p319
    p321
    p322
    p323
    p33
    p34
    p35
    p36
    ''' <summary>
    ''' Pressure, Temperature and the two pseudo-critical members below are the four inputs that
    ''' both Z-factor correlations read through Fluids.Val, and Z_Factor is the value they compute.
    ''' </summary>
    Temperature
    Pressure_Pseudocritical
    Temperature_Pseudocritical
    PseudoReducedPres
    PseudoReducedTemp
    Z_Factor
    Rso
    BO
    BOB
    Bg
    BgCalc
    HO
    RO
    Po
    ViscosityBy1_s_Ttes
    ViscosityBy2_s_Ttes
    ViscosityBy3s_Ttes
    Friction_Factor
    Inside_Diameter
    Roughness
    Reynolds_Number
End Enum
End Namespace
