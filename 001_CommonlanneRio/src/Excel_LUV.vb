''' <summary>
''' Holds four structures of named integer positions, each numbered from zero upward in declaration
''' order with no gaps, so a field's value is its position within its own structure. Nothing here
''' computes or reads data; callers use a name in place of a bare number. The same name can appear
''' in more than one structure with a different number, so every use has to be qualified by its
''' structure. The fields are Shared variables rather than constants, so one assignment anywhere
''' changes the number seen by all code in the process.
''' </summary>
Public Class Excel_LUV
    ''' <summary>
    ''' Declares 220 positions, 0 through 219, the largest of the four sets; anything sized to hold
    ''' one slot per field here needs 220 entries, with ageConstruction at 219 as the last. Several
    ''' names also exist in other structures under different numbers: AADT is 123 here but 33 in
    ''' modelLUV, E1 is 68 here but 18 in constLUV, and CBR is 105 here but 46 in constLUV.
    ''' </summary>
    Public Structure detailLUV

        ''' <summary>
        ''' Numbering starts at zero, so each value equals the count of fields declared above it in
        ''' this structure; inserting a field anywhere but the end means renumbering every field
        ''' after it to keep the sequence gap-free and unique.
        ''' </summary>
        Public Shared road_id As Integer = 0
        Public Shared rsOffset As Integer = 1
        Public Shared location As Integer = 2
        Public Shared lane As Integer = 3
        Public Shared centre_line_offset As Integer = 4
        Public Shared num_lanes As Integer = 5
        ''' <summary>
        ''' longitude and latitude sit at 6 and 7, directly before nzmg_east and nzmg_north at 8 and
        ''' 9, so the four form one contiguous block from 6 to 9.
        ''' </summary>
        Public Shared longitude As Integer = 6
        Public Shared latitude As Integer = 7
        Public Shared nzmg_east As Integer = 8
        Public Shared nzmg_north As Integer = 9
        Public Shared elevation As Integer = 10
        Public Shared station_id As Integer = 11
        Public Shared drop_id As Integer = 12
        Public Shared reading_date As Integer = 13
        ''' <summary>
        ''' temperature at 14 is followed by the three more specific temperature fields at 15, 16
        ''' and 17, with pressure at 18 closing the run before the readings.
        ''' </summary>
        Public Shared temperature As Integer = 14
        Public Shared tempAsphalt As Integer = 15
        Public Shared tempSurface As Integer = 16
        Public Shared tempAir As Integer = 17
        Public Shared pressure As Integer = 18
        ''' <summary>
        ''' The nine disp readings run from 19 to 27 in suffix order, so reading k sits at 19 + k;
        ''' for k = 4 that gives 23, matching disp4_reading. The calculated counterparts live in
        ''' devLUV from 52, so a reading and its calculated value never share an index.
        ''' </summary>
        Public Shared disp0_reading As Integer = 19
        Public Shared disp1_reading As Integer = 20
        Public Shared disp2_reading As Integer = 21
        Public Shared disp3_reading As Integer = 22
        Public Shared disp4_reading As Integer = 23
        Public Shared disp5_reading As Integer = 24
        Public Shared disp6_reading As Integer = 25
        Public Shared disp7_reading As Integer = 26
        Public Shared disp8_reading As Integer = 27
        Public Shared surface_desc As Integer = 28
        Public Shared note As Integer = 29
        Public Shared sectionModel As Integer = 30
        Public Shared sectionConstruction As Integer = 31
        ''' <summary>
        ''' Rutting through Flushing fill 32 to 38 as one run of seven; they are separate fields
        ''' from yearRutting at 42 and RuttingRate at 118 despite the shared wording.
        ''' </summary>
        Public Shared Rutting As Integer = 32
        Public Shared Cracking As Integer = 33
        Public Shared Shoving As Integer = 34
        Public Shared Drainage As Integer = 35
        Public Shared Patching As Integer = 36
        Public Shared Pumping As Integer = 37
        Public Shared Flushing As Integer = 38
        ''' <summary>
        ''' Each year field at 39, 42 and 45 comes immediately before the values that follow it: IRI
        ''' and Naasra at 40 and 41, the two rut depths at 43 and 44, and crackingRating at 46.
        ''' </summary>
        Public Shared yearRoughness As Integer = 39
        Public Shared IRI As Integer = 40
        Public Shared Naasra As Integer = 41
        Public Shared yearRutting As Integer = 42
        Public Shared rutDepthLWP As Integer = 43
        Public Shared rutDepthRWP As Integer = 44
        Public Shared yearRating As Integer = 45
        Public Shared crackingRating As Integer = 46
        Public Shared d0s As Integer = 47
        Public Shared d200s As Integer = 48
        Public Shared d250Ratio As Integer = 49
        ''' <summary>
        ''' Only the 300 and 450 curvature positions live here, at 51 and 52; the 600, 900 and 1200
        ''' variants are in devLUV at 12 to 14, so code reading all five must index two different
        ''' structures.
        ''' </summary>
        Public Shared curvature As Integer = 50
        Public Shared curvature300 As Integer = 51
        Public Shared curvature450 As Integer = 52
        Public Shared curvatureRadius As Integer = 53
        Public Shared pavementType As Integer = 54
        Public Shared surfaceThickness As Integer = 55
        ''' <summary>
        ''' h1 to h4 run from 56 to 59, so hk sits at 55 + k; h3, for example, is 58.
        ''' </summary>
        Public Shared h1 As Integer = 56
        Public Shared h2 As Integer = 57
        Public Shared h3 As Integer = 58
        Public Shared h4 As Integer = 59
        Public Shared depthMidSubbase As Integer = 60
        Public Shared depthSubgrade As Integer = 61
        Public Shared depthSubgradeAdjusted As Integer = 62
        Public Shared hE1 As Integer = 63
        Public Shared hE As Integer = 64
        Public Shared depthBedrock As Integer = 65
        Public Shared E1Surface As Integer = 66
        Public Shared E1UnderSurface As Integer = 67
        ''' <summary>
        ''' E1 to E5 run from 68 to 72, so Ek sits at 67 + k, with E1Surface and E1UnderSurface at
        ''' 66 and 67 just before them; constLUV has its own E1 at 18.
        ''' </summary>
        Public Shared E1 As Integer = 68
        Public Shared E2 As Integer = 69
        Public Shared E3 As Integer = 70
        Public Shared E4 As Integer = 71
        Public Shared E5 As Integer = 72
        Public Shared C0 As Integer = 73
        Public Shared n As Integer = 74
        Public Shared moduliInverted As Integer = 75
        Public Shared centralCompositeModulus As Integer = 76
        Public Shared minimumCompositeModulus As Integer = 77
        Public Shared modulusACAREA As Integer = 78
        Public Shared normalisedModularRatio As Integer = 79
        Public Shared empiricalE1 As Integer = 80
        Public Shared d0InitialCompaction As Integer = 81
        Public Shared d200InitialCompaction As Integer = 82
        Public Shared d300InitialCompaction As Integer = 83
        Public Shared verticalStressBottomGranular As Integer = 84
        Public Shared shearStressTopSubgrade As Integer = 85
        Public Shared shearStrainFunctionSubgrade As Integer = 86
        ''' <summary>
        ''' The four layer vertical strains run from 87 to 90 (layer k at 86 + k), and the subgrade
        ''' and attenuation variants follow at 91 and 92.
        ''' </summary>
        Public Shared verticalStrainLayer1 As Integer = 87
        Public Shared verticalStrainLayer2 As Integer = 88
        Public Shared verticalStrainLayer3 As Integer = 89
        Public Shared verticalStrainLayer4 As Integer = 90
        Public Shared verticalStrainSubgrade As Integer = 91
        Public Shared verticalStrainSubgradeAttenuation As Integer = 92
        Public Shared horizontalStrainTopSurface As Integer = 93
        Public Shared horizontalStrainBottomSurfacePeak As Integer = 94
        Public Shared horizontalStrainBottomSurface As Integer = 95
        ''' <summary>
        ''' The four horizontal strains at the bottom of layers 1 to 4 occupy 96 to 99, so layer k
        ''' sits at 95 + k; layer 2 is 97.
        ''' </summary>
        Public Shared horizontalStrainBottomLayer1 As Integer = 96
        Public Shared horizontalStrainBottomLayer2 As Integer = 97
        Public Shared horizontalStrainBottomLayer3 As Integer = 98
        Public Shared horizontalStrainBottomLayer4 As Integer = 99
        Public Shared strainRatioPastTraffic As Integer = 100
        Public Shared strainRatioFutureTraffic As Integer = 101
        Public Shared strainRatioFutureTrafficCriticalLayer As Integer = 102
        ''' <summary>
        ''' criticalLayerRPP is 103 here and 22 in constLUV; the two names are separate fields with
        ''' unrelated numbers.
        ''' </summary>
        Public Shared criticalLayerRPP As Integer = 103
        Public Shared criticalLayerGMP As Integer = 104
        Public Shared CBR As Integer = 105
        Public Shared CBRAustroads As Integer = 106
        Public Shared CBRReconstruction As Integer = 107
        Public Shared SNP As Integer = 108
        Public Shared SNPRegression As Integer = 109
        Public Shared SIRutting As Integer = 110
        Public Shared SIRoughness As Integer = 111
        Public Shared SICracking As Integer = 112
        Public Shared SIFlexure As Integer = 113
        Public Shared SIShear As Integer = 114
        Public Shared PercentTerminalVSD As Integer = 115
        Public Shared PercentTerminalRoughness As Integer = 116
        Public Shared PercentTerminalDPSR As Integer = 117
        Public Shared RuttingRate As Integer = 118
        Public Shared IRIperMESA As Integer = 119
        Public Shared LV_d0s As Integer = 120
        Public Shared LV_curv As Integer = 121
        Public Shared CLV As Integer = 122
        ''' <summary>
        ''' The remainingMESA block spans 128 to 149, twenty-two fields, directly ahead of the
        ''' remainingLife block that starts at 150.
        ''' </summary>
        Public Shared AADT As Integer = 123
        Public Shared pastMESA As Integer = 124
        Public Shared pastMESASurfacing As Integer = 125
        Public Shared designMESA As Integer = 126
        Public Shared stdDesignMESA As Integer = 127
        Public Shared remainingMESARPP As Integer = 128
        Public Shared remainingMESARPPStructuralEconomic As Integer = 129
        Public Shared remainingMESARPPSurfacingEconomic As Integer = 130
        Public Shared remainingMESAFlexure As Integer = 131
        Public Shared remainingMESAPotholing As Integer = 132
        Public Shared remainingMESABoundBaseCracking As Integer = 133
        Public Shared remainingMESAGMP As Integer = 134
        Public Shared remainingMESAGMPSubgrade As Integer = 135
        Public Shared remainingMESAGranularAustroads2011 As Integer = 136
        Public Shared remainingMESAAustroads2011 As Integer = 137
        Public Shared remainingMESAAustroads2011Mod As Integer = 138
        Public Shared remainingMESADeflectionCurvature As Integer = 139
        Public Shared remainingMESATNZPrecedent As Integer = 140
        Public Shared remainingMESAExtendedPrecedent As Integer = 141
        Public Shared remainingMESAN15Rutting As Integer = 142
        Public Shared remainingMESAN15Roughness As Integer = 143
        Public Shared remainingMESARutting As Integer = 144
        Public Shared remainingMESARoughness As Integer = 145
        Public Shared remainingMESAACCracking As Integer = 146
        Public Shared remainingMESAGoverningIAL As Integer = 147
        Public Shared remainingMESAFBS As Integer = 148
        Public Shared remainingMESACBAustroads As Integer = 149
        ''' <summary>
        ''' For the first eight names the remainingLife position is its remainingMESA twin plus 22
        ''' (RPP 128 to 150, GMPSubgrade 135 to 157); remainingLifeGranularPSMC5 at 158 has no
        ''' remainingMESA twin, so from GranularAustroads2011 onward the gap becomes 23 (136 to 159,
        ''' CBAustroads 149 to 172). A fixed-offset mapping between the two blocks picks the wrong
        ''' field past 157.
        ''' </summary>
        Public Shared remainingLifeRPP As Integer = 150
        Public Shared remainingLifeRPPStructuralEconomic As Integer = 151
        Public Shared remainingLifeRPPSurfacingEconomic As Integer = 152
        Public Shared remainingLifeFlexure As Integer = 153
        Public Shared remainingLifePotholing As Integer = 154
        Public Shared remainingLifeBoundBaseCracking As Integer = 155
        Public Shared remainingLifeGMP As Integer = 156
        Public Shared remainingLifeGMPSubgrade As Integer = 157
        Public Shared remainingLifeGranularPSMC5 As Integer = 158
        Public Shared remainingLifeGranularAustroads2011 As Integer = 159
        Public Shared remainingLifeAustroads2011 As Integer = 160
        Public Shared remainingLifeAustroads2011Mod As Integer = 161
        Public Shared remainingLifeDeflectionCurvature As Integer = 162
        Public Shared remainingLifeTNZPrecedent As Integer = 163
        Public Shared remainingLifeExtendedPrecedent As Integer = 164
        Public Shared remainingLifeN15Rutting As Integer = 165
        Public Shared remainingLifeN15Roughness As Integer = 166
        Public Shared remainingLifeRutting As Integer = 167
        Public Shared remainingLifeRoughness As Integer = 168
        Public Shared remainingLifeACCracking As Integer = 169
        Public Shared remainingLifeGoverningIAL As Integer = 170
        Public Shared remainingLifeFBS As Integer = 171
        Public Shared remainingLifeCBAustroads As Integer = 172
        ''' <summary>
        ''' The four totalMESA fields at 173 to 176 and the four totalLife fields at 177 to 180 use
        ''' the same name order, so each totalLife position is its totalMESA twin plus 4;
        ''' Austroads2011 goes from 174 to 178.
        ''' </summary>
        Public Shared totalMESABoundBaseCracking As Integer = 173
        Public Shared totalMESAAustroads2011 As Integer = 174
        Public Shared totalMESAAustroads2011Mod As Integer = 175
        Public Shared totalMESACBAustroads As Integer = 176
        Public Shared totalLifeBoundBaseCracking As Integer = 177
        Public Shared totalLifeAustroads2011 As Integer = 178
        Public Shared totalLifeAustroads2011Mod As Integer = 179
        Public Shared totalLifeCBAustroads As Integer = 180
        ''' <summary>
        ''' The overlay fields run unbroken from 181 to 198, and the dig-out, stabilisation and
        ''' reconstruction depths follow from 199 to 211.
        ''' </summary>
        Public Shared overlayGranularRPP As Integer = 181
        Public Shared overlayGranularGMP As Integer = 182
        Public Shared overlayGranularGMPSubgrade As Integer = 183
        Public Shared overlayGranularGMPFrictionCourse As Integer = 184
        Public Shared overlayGranularAustroads2011 As Integer = 185
        Public Shared overlayGranularTNZPrecedent As Integer = 186
        Public Shared overlayGranularExtendedPrecedent As Integer = 187
        Public Shared overlayGranularPSMC5 As Integer = 188
        Public Shared overlayGranularN15 As Integer = 189
        Public Shared overlayACGMP As Integer = 190
        Public Shared overlayACAustroads2011 As Integer = 191
        Public Shared overlayACAustroads2011Mod As Integer = 192
        Public Shared overlayACTRRL As Integer = 193
        Public Shared overlayACAASHTO As Integer = 194
        Public Shared overlayACN15 As Integer = 195
        Public Shared overlayStabilisation As Integer = 196
        Public Shared overlayStabilisationCB As Integer = 197
        Public Shared overlayStabilisationFBS As Integer = 198
        Public Shared depthGMPDigOut As Integer = 199
        Public Shared depthStabilisationDigOut As Integer = 200
        Public Shared depthStabilisationOverlay As Integer = 201
        Public Shared depthStabilisationAustroads As Integer = 202
        Public Shared depthStabilisationNZ As Integer = 203
        Public Shared depthStabilisationFBS As Integer = 204
        Public Shared depthStabilisationFBSThinAC As Integer = 205
        Public Shared depthStabilisationFBSMakeup As Integer = 206
        Public Shared depthStabilisationMakeup As Integer = 207
        Public Shared depthStabilisationAC As Integer = 208
        Public Shared depthReconstruction As Integer = 209
        Public Shared depthReconstructionFBS As Integer = 210
        Public Shared depthReconstructionAC As Integer = 211
        ''' <summary>
        ''' The three PCN fields occupy 212 to 214, between the reconstruction depths and
        ''' remainingLifeSpecialDesign.
        ''' </summary>
        Public Shared PCN As Integer = 212
        Public Shared PCNSubgrade As Integer = 213
        Public Shared PCNCode As Integer = 214
        ''' <summary>
        ''' remainingLifeSpecialDesign sits at 215, well apart from the other remainingLife fields
        ''' at 150 to 172, so a loop over that range does not reach it.
        ''' </summary>
        Public Shared remainingLifeSpecialDesign As Integer = 215

        ''' <summary>
        ''' The blank line above does not break the numbering: readingMonth carries on at 216, and
        ''' the four fields here end the structure at 219.
        ''' </summary>
        Public Shared readingMonth As Integer = 216
        Public Shared readingSeason As Integer = 217
        Public Shared ageSurface As Integer = 218
        Public Shared ageConstruction As Integer = 219
    End Structure

    ''' <summary>
    ''' Declares 192 positions, 0 through 191, numbered independently of detailLUV: devLUV.chainage
    ''' and detailLUV.road_id are both 0, so a bare number never tells which structure it came from.
    ''' </summary>
    Public Structure devLUV
        Public Shared chainage As Integer = 0
        Public Shared compactionShear200 As Integer = 1
        Public Shared compactionShear300 As Integer = 2
        Public Shared deflectionAfterRPPOverlay As Integer = 3
        Public Shared deflectionAfterGMPOverlay As Integer = 4
        Public Shared deflectionSurface As Integer = 5
        Public Shared deflectionSubgrade As Integer = 6
        Public Shared deflectionCompression As Integer = 7
        ''' <summary>
        ''' The bounce fields alternate pressure then deflection: pair 2 at 8 and 9, pair 3 at 10
        ''' and 11, so pressure n sits at 2n + 4 and its deflection one place later.
        ''' </summary>
        Public Shared bouncePressure2 As Integer = 8
        Public Shared bounceDeflection2 As Integer = 9
        Public Shared bouncePressure3 As Integer = 10
        Public Shared bounceDeflection3 As Integer = 11
        Public Shared curvature600 As Integer = 12
        Public Shared curvature900 As Integer = 13
        Public Shared curvature1200 As Integer = 14
        Public Shared inflectionOffset As Integer = 15
        ''' <summary>
        ''' curvatureAREA through curvatureOuterRatio occupy 16 to 21; each offset field directly
        ''' follows the curvature it is named after (18 after 17, 20 after 19).
        ''' </summary>
        Public Shared curvatureAREA As Integer = 16
        Public Shared curvatureCentral As Integer = 17
        Public Shared curvatureCentralOffset As Integer = 18
        Public Shared curvatureOuter As Integer = 19
        Public Shared curvatureOuterOffset As Integer = 20
        Public Shared curvatureOuterRatio As Integer = 21
        Public Shared averageBowlStrainSurfacing As Integer = 22
        Public Shared averageBowlStrainLayer1 As Integer = 23
        Public Shared horizontalStrainBottomLayer1Function As Integer = 24
        ''' <summary>
        ''' The nine composite modulus fields run from 25 to 33, but their suffixes 0, 200, 300,
        ''' 450, 600, 750, 900, 1200 and 1500 are not evenly spaced, so a position cannot be
        ''' computed from the suffix and each must be reached by name.
        ''' </summary>
        Public Shared compositeModulus0 As Integer = 25
        Public Shared compositeModulus200 As Integer = 26
        Public Shared compositeModulus300 As Integer = 27
        Public Shared compositeModulus450 As Integer = 28
        Public Shared compositeModulus600 As Integer = 29
        Public Shared compositeModulus750 As Integer = 30
        Public Shared compositeModulus900 As Integer = 31
        Public Shared compositeModulus1200 As Integer = 32
        Public Shared compositeModulus1500 As Integer = 33
        ''' <summary>
        ''' modularRatioE1overE2 through odemarkN fill 34 to 39, and the two adjusted values follow
        ''' at 40 and 41.
        ''' </summary>
        Public Shared modularRatioE1overE2 As Integer = 34
        Public Shared modularRatioStandardised As Integer = 35
        Public Shared modularRatioEffective As Integer = 36
        Public Shared predictedE1 As Integer = 37
        Public Shared normalisedES As Integer = 38
        Public Shared odemarkN As Integer = 39
        Public Shared adjustedC0 As Integer = 40
        Public Shared adjustedN As Integer = 41
        ''' <summary>
        ''' Stresses for layers 1 to 4 and the subgrade occupy 42 to 46, and the matching strains 47
        ''' to 51, so each strain is its stress twin plus 5; layer 3 stress is 44 and its strain 49.
        ''' </summary>
        Public Shared verticalStressLayer1PlateLoad As Integer = 42
        Public Shared verticalStressLayer2PlateLoad As Integer = 43
        Public Shared verticalStressLayer3PlateLoad As Integer = 44
        Public Shared verticalStressLayer4PlateLoad As Integer = 45
        Public Shared verticalStressSubgradePlateLoad As Integer = 46
        Public Shared verticalStrainLayer1PlateLoad As Integer = 47
        Public Shared verticalStrainLayer2PlateLoad As Integer = 48
        Public Shared verticalStrainLayer3PlateLoad As Integer = 49
        Public Shared verticalStrainLayer4PlateLoad As Integer = 50
        Public Shared verticalStrainSubgradePlateLoad As Integer = 51
        ''' <summary>
        ''' The calculated displacements run from 52 to 60 in suffix order, so disp k sits at 52 +
        ''' k; disp8_calculated is 60, followed by bowlError and bowlFit at 61 and 62.
        ''' </summary>
        Public Shared disp0_calculated As Integer = 52
        Public Shared disp1_calculated As Integer = 53
        Public Shared disp2_calculated As Integer = 54
        Public Shared disp3_calculated As Integer = 55
        Public Shared disp4_calculated As Integer = 56
        Public Shared disp5_calculated As Integer = 57
        Public Shared disp6_calculated As Integer = 58
        Public Shared disp7_calculated As Integer = 59
        Public Shared disp8_calculated As Integer = 60
        Public Shared bowlError As Integer = 61
        Public Shared bowlFit As Integer = 62
        ''' <summary>
        ''' curveFitA to curveFitD occupy 63 to 66, and the tsd-prefixed A to D set occupies 165 to
        ''' 168, so each tsd variant is its counterpart plus 102.
        ''' </summary>
        Public Shared curveFitA As Integer = 63
        Public Shared curveFitB As Integer = 64
        Public Shared curveFitC As Integer = 65
        Public Shared curveFitD As Integer = 66
        Public Shared curveFitTest As Integer = 67
        Public Shared curveFitMinCM As Integer = 68
        Public Shared curveFitMinCMOffset As Integer = 69
        Public Shared curveFitTime As Integer = 70
        Public Shared SRUniformity As Integer = 71
        ''' <summary>
        ''' The VSD group spans 72 to 76 and the three drainage fields follow at 77 to 79; constLUV
        ''' has its own drainagePriority at 45.
        ''' </summary>
        Public Shared VSD As Integer = 72
        Public Shared VSDR1fwd As Integer = 73
        Public Shared VSDR1ial As Integer = 74
        Public Shared VSDR1 As Integer = 75
        Public Shared TerminalVSD As Integer = 76
        Public Shared drainagePriority As Integer = 77
        Public Shared drainagePriorityNetwork As Integer = 78
        Public Shared drainageLifeMultiplier As Integer = 79
        Public Shared modulusCured As Integer = 80
        Public Shared horizontalStrainBottomLayer1Cured As Integer = 81
        Public Shared pastMESACuring As Integer = 82
        Public Shared pastLifeSinceConstruction As Integer = 83
        ''' <summary>
        ''' The rpp shear, LDE and CDF fields run from 84 to 94; each CDF10 field is its CDF twin
        ''' plus 2, so rppSubgradeCDF at 92 maps to 94.
        ''' </summary>
        Public Shared rppBasecourseShear As Integer = 84
        Public Shared rppSubgradeShear As Integer = 85
        Public Shared rppSubgradeShearAdjusted As Integer = 86
        Public Shared rppAggregateInstabilityChecks As Integer = 87
        Public Shared rppFlexureLDE As Integer = 88
        Public Shared rppBasecourseLDE As Integer = 89
        Public Shared rppSubgradeLDE As Integer = 90
        Public Shared rppBasecourseCDF As Integer = 91
        Public Shared rppSubgradeCDF As Integer = 92
        Public Shared rppBasecourseCDF10 As Integer = 93
        Public Shared rppSubgradeCDF10 As Integer = 94
        ''' <summary>
        ''' The RPP remainingMESA fields span 95 to 109 and the remainingLife fields 110 to 125. Up
        ''' to AccumulatedDeformation the life position is the MESA one plus 15 (108 to 123);
        ''' remainingLifeDrainage at 124 has no MESA twin, so HeavyDutyPorts goes from 109 to 125, a
        ''' gap of 16.
        ''' </summary>
        Public Shared remainingMESARPPSurfacing As Integer = 95
        Public Shared remainingMESARPPBasecourse As Integer = 96
        Public Shared remainingMESARPPSubgrade As Integer = 97
        Public Shared remainingMESARPPDeterministic As Integer = 98
        Public Shared remainingMESARPPStochastic As Integer = 99
        Public Shared remainingMESARPPSealDeformation As Integer = 100
        Public Shared remainingMESARPPAggregateRutting As Integer = 101
        Public Shared remainingMESARPPAggregateDegradation As Integer = 102
        Public Shared remainingMESARPPShallowShear As Integer = 103
        Public Shared remainingMESARPPSubbaseDeformation As Integer = 104
        Public Shared remainingMESARPPSubbaseInstability As Integer = 105
        Public Shared remainingMESARPPSubgradeRutting As Integer = 106
        Public Shared remainingMESARPPSubgradeShear As Integer = 107
        Public Shared remainingMESARPPAccumulatedDeformation As Integer = 108
        Public Shared remainingMESAHeavyDutyPorts As Integer = 109
        Public Shared remainingLifeRPPSurfacing As Integer = 110
        Public Shared remainingLifeRPPBasecourse As Integer = 111
        Public Shared remainingLifeRPPSubgrade As Integer = 112
        Public Shared remainingLifeRPPDeterministic As Integer = 113
        Public Shared remainingLifeRPPStochastic As Integer = 114
        Public Shared remainingLifeRPPSealDeformation As Integer = 115
        Public Shared remainingLifeRPPAggregateRutting As Integer = 116
        Public Shared remainingLifeRPPAggregateDegradation As Integer = 117
        Public Shared remainingLifeRPPShallowShear As Integer = 118
        Public Shared remainingLifeRPPSubbaseDeformation As Integer = 119
        Public Shared remainingLifeRPPSubbaseInstability As Integer = 120
        Public Shared remainingLifeRPPSubgradeRutting As Integer = 121
        Public Shared remainingLifeRPPSubgradeShear As Integer = 122
        Public Shared remainingLifeRPPAccumulatedDeformation As Integer = 123
        Public Shared remainingLifeDrainage As Integer = 124
        Public Shared remainingLifeHeavyDutyPorts As Integer = 125
        ''' <summary>
        ''' The two adjusted overlay positions at 126 and 127 are separate from the unadjusted ones
        ''' in detailLUV at 181 and 182.
        ''' </summary>
        Public Shared overlayGranularRPPAdjusted As Integer = 126
        Public Shared overlayGranularGMPAdjusted As Integer = 127
        Public Shared areaPressurePeakDef As Integer = 128
        ''' <summary>
        ''' areaHysteresis and its 200 and 300 variants occupy 129 to 131, and the two hysteresis
        ''' ratios for the same suffixes follow at 132 and 133.
        ''' </summary>
        Public Shared areaHysteresis As Integer = 129
        Public Shared areaHysteresis200 As Integer = 130
        Public Shared areaHysteresis300 As Integer = 131
        Public Shared hysteresisRatio200 As Integer = 132
        Public Shared hysteresisRatio300 As Integer = 133
        ''' <summary>
        ''' The velocity fields run from 134 to 139 and the acceleration fields from 140 to 147 in
        ''' one contiguous stretch.
        ''' </summary>
        Public Shared velocityPeakDeflection As Integer = 134
        Public Shared velocityFirstBreak As Integer = 135
        Public Shared velocityD0sMax As Integer = 136
        Public Shared velocityD0sMin As Integer = 137
        Public Shared velocityD200sMin As Integer = 138
        Public Shared velocityD300sMin As Integer = 139
        Public Shared accelerationD0sMax As Integer = 140
        Public Shared accelerationD200sMax As Integer = 141
        Public Shared accelerationD300sMax As Integer = 142
        Public Shared accelerationMax As Integer = 143
        Public Shared accelerationMin As Integer = 144
        Public Shared accelerationPreD0sPeak As Integer = 145
        Public Shared accelerationPostD0sPeak As Integer = 146
        Public Shared accelerationPeakChange As Integer = 147
        Public Shared residualDifferential As Integer = 148
        Public Shared deflectionRecoveryLag As Integer = 149
        Public Shared pressureBounceRatio As Integer = 150
        Public Shared precursoryHeave As Integer = 151
        Public Shared inferredPoissonsRatio As Integer = 152
        ''' <summary>
        ''' inferredSaturation is 153 here and 43 in constLUV, separate fields with no numeric
        ''' relation.
        ''' </summary>
        Public Shared inferredSaturation As Integer = 153
        Public Shared lagRatio As Integer = 154
        Public Shared vehicleSpeed As Integer = 155
        ''' <summary>
        ''' tsdStrain1 and tsdStrain2 occupy 156 and 157, and rawSlope1 to rawSlope6 follow at 158
        ''' to 163, so rawSlope k sits at 157 + k.
        ''' </summary>
        Public Shared tsdStrain1 As Integer = 156
        Public Shared tsdStrain2 As Integer = 157
        Public Shared rawSlope1 As Integer = 158
        Public Shared rawSlope2 As Integer = 159
        Public Shared rawSlope3 As Integer = 160
        Public Shared rawSlope4 As Integer = 161
        Public Shared rawSlope5 As Integer = 162
        Public Shared rawSlope6 As Integer = 163
        Public Shared tsdLag As Integer = 164
        Public Shared tsdCurveFitA As Integer = 165
        Public Shared tsdCurveFitB As Integer = 166
        Public Shared tsdCurveFitC As Integer = 167
        Public Shared tsdCurveFitD As Integer = 168
        Public Shared tsdCurveFitTest As Integer = 169
        Public Shared tsdCode As Integer = 170
        Public Shared tsdCentralAcceleration As Integer = 171
        ''' <summary>
        ''' The four shear index fields occupy 172 to 175, just ahead of treatmentSelection at 176.
        ''' </summary>
        Public Shared shearIndexBasic As Integer = 172
        Public Shared shearIndexAdvanced As Integer = 173
        Public Shared shearIndexCombined As Integer = 174
        Public Shared shearIndexComponents As Integer = 175
        Public Shared treatmentSelection As Integer = 176
        ''' <summary>
        ''' The depth fields run from 177 to 181.
        ''' </summary>
        Public Shared depthSubgradeInitial As Integer = 177
        Public Shared depthSpecialOGPAMakeup As Integer = 178
        Public Shared depthSpecialFBS As Integer = 179
        Public Shared depthSpecialCTB As Integer = 180
        Public Shared depthSpecialSAC As Integer = 181
        ''' <summary>
        ''' The ten numbered variables use two-digit suffixes and run from 182 to 191, so variable k
        ''' sits at 181 + k; arbitraryVariable10 at 191 is the last field in this structure.
        ''' </summary>
        Public Shared arbitraryVariable01 As Integer = 182
        Public Shared arbitraryVariable02 As Integer = 183
        Public Shared arbitraryVariable03 As Integer = 184
        Public Shared arbitraryVariable04 As Integer = 185
        Public Shared arbitraryVariable05 As Integer = 186
        Public Shared arbitraryVariable06 As Integer = 187
        Public Shared arbitraryVariable07 As Integer = 188
        Public Shared arbitraryVariable08 As Integer = 189
        Public Shared arbitraryVariable09 As Integer = 190
        Public Shared arbitraryVariable10 As Integer = 191
    End Structure

    ''' <summary>
    ''' Declares 72 positions, 0 through 71, starting with ModelStart at 0 and ModelEnd at 1. VB
    ''' names are case-insensitive, so SurfaceThickness here and surfaceThickness elsewhere read
    ''' alike but are separate fields: 3 here, 55 in detailLUV and 11 in constLUV.
    ''' </summary>
    Public Structure modelLUV
        Public Shared ModelStart As Integer = 0
        Public Shared ModelEnd As Integer = 1
        Public Shared SurfaceType As Integer = 2
        Public Shared SurfaceThickness As Integer = 3
        Public Shared SurfacingYear As Integer = 4
        Public Shared RoadWidth As Integer = 5
        Public Shared AustShiftFactorThickAC As Integer = 6
        Public Shared AustShiftFactorThinAC As Integer = 7
        Public Shared NumLayers As Integer = 8
        ''' <summary>
        ''' Layer thickness and type alternate: layer k thickness sits at 7 + 2k and its type at 8 +
        ''' 2k, so L3Thickness is 13 and L3Type 14; SubgradeType follows the fourth pair at 17.
        ''' </summary>
        Public Shared L1Thickness As Integer = 9
        Public Shared L1Type As Integer = 10
        Public Shared L2Thickness As Integer = 11
        Public Shared L2Type As Integer = 12
        Public Shared L3Thickness As Integer = 13
        Public Shared L3Type As Integer = 14
        Public Shared L4Thickness As Integer = 15
        Public Shared L4Type As Integer = 16
        Public Shared SubgradeType As Integer = 17
        Public Shared DepthRock As Integer = 18
        Public Shared ConstructionYear As Integer = 19
        ''' <summary>
        ''' The three IRI fields occupy 20 to 22, and the road type and terminal fields follow at 23
        ''' to 26.
        ''' </summary>
        Public Shared ConstructionIRI As Integer = 20
        Public Shared CurrentIRI As Integer = 21
        Public Shared TerminalIRI As Integer = 22
        Public Shared RoadType As Integer = 23
        Public Shared RoadTerminal As Integer = 24
        Public Shared RoadTerminalSurface As Integer = 25
        Public Shared TerminalRut As Integer = 26
        Public Shared ACDamageFactor As Integer = 27
        Public Shared RFactor As Integer = 28
        Public Shared RREFactor As Integer = 29
        Public Shared REFactor As Integer = 30
        Public Shared FFactor As Integer = 31
        Public Shared BCFactor As Integer = 32
        ''' <summary>
        ''' AADT is 33 here and 123 in detailLUV; the traffic fields after it run through CurrentESA
        ''' at 40.
        ''' </summary>
        Public Shared AADT As Integer = 33
        Public Shared yearAADT As Integer = 34
        Public Shared percentHCV As Integer = 35
        Public Shared ESAperHCV As Integer = 36
        Public Shared Growth As Integer = 37
        Public Shared DesignLife As Integer = 38
        Public Shared DirFactor As Integer = 39
        Public Shared CurrentESA As Integer = 40
        Public Shared CriticalAircraft As Integer = 41
        Public Shared TyrePressure As Integer = 42
        Public Shared AircraftPasses As Integer = 43
        ''' <summary>
        ''' The six PCN fields form three pairs, W at 44 and 45, A at 46 and 47, B at 48 and 49.
        ''' </summary>
        Public Shared PCN_W1 As Integer = 44
        Public Shared PCN_W2 As Integer = 45
        Public Shared PCN_A1 As Integer = 46
        Public Shared PCN_A2 As Integer = 47
        Public Shared PCN_B1 As Integer = 48
        Public Shared PCN_B2 As Integer = 49
        ''' <summary>
        ''' The four AddTraf fields occupy 50 to 53, directly after the PCN pairs.
        ''' </summary>
        Public Shared AddTrafStart As Integer = 50
        Public Shared AddTrafEnd As Integer = 51
        Public Shared AddTrafESA As Integer = 52
        Public Shared AddTrafGrowth As Integer = 53
        Public Shared RehabThickness As Integer = 54
        Public Shared RehabScarified As Integer = 55
        Public Shared LastAdjusted As Integer = 56
        Public Shared ELMODRun As Integer = 57
        Public Shared LockSection As Integer = 58
        Public Shared LockSource As Integer = 59
        Public Shared LockConst As Integer = 60
        ''' <summary>
        ''' The automatic thickness fields for layers 1 to 4 sit at 61 to 64 (60 + k), and the
        ''' automatic modulus fields at 65 to 68 (64 + k), so each modulus position is its thickness
        ''' twin plus 4.
        ''' </summary>
        Public Shared L1AutoThick As Integer = 61
        Public Shared L2AutoThick As Integer = 62
        Public Shared L3AutoThick As Integer = 63
        Public Shared L4AutoThick As Integer = 64
        Public Shared L1AutoModulus As Integer = 65
        Public Shared L2AutoModulus As Integer = 66
        Public Shared L3AutoModulus As Integer = 67
        Public Shared L4AutoModulus As Integer = 68
        Public Shared idCW As Integer = 69
        Public Shared idTL As Integer = 70
        ''' <summary>
        ''' ONRC is the last field here at 71, whereas constLUV numbers its own ONRC as 5.
        ''' </summary>
        Public Shared ONRC As Integer = 71
    End Structure

    ''' <summary>
    ''' Declares 71 positions, 0 through 70, the smallest of the four sets, with CDFPotholing at 70
    ''' closing it.
    ''' </summary>
    Public Structure constLUV
        Public Shared sectionStart As Integer = 0
        Public Shared sectionEnd As Integer = 1
        Public Shared sectionLength As Integer = 2
        Public Shared sectionWidth As Integer = 3
        Public Shared carriagewayArea As Integer = 4
        Public Shared ONRC As Integer = 5
        Public Shared urbanRural As Integer = 6
        Public Shared sectionLock As Integer = 7
        Public Shared sectionLockReason As Integer = 8
        Public Shared testPoints As Integer = 9
        Public Shared surfaceType As Integer = 10
        Public Shared surfaceThickness As Integer = 11
        Public Shared dateFWDTest As Integer = 12
        Public Shared dateLastSurface As Integer = 13
        Public Shared dateLastRehab As Integer = 14
        Public Shared pastTraffic As Integer = 15
        Public Shared designTraffic As Integer = 16
        ''' <summary>
        ''' The suffixes on d0s_90 and n_50 are part of the names only; these fields sit at 17 and
        ''' 20 with E1, Esg and NMR between and after them.
        ''' </summary>
        Public Shared d0s_90 As Integer = 17
        Public Shared E1 As Integer = 18
        Public Shared Esg As Integer = 19
        Public Shared n_50 As Integer = 20
        Public Shared NMR As Integer = 21
        Public Shared criticalLayerRPP As Integer = 22
        Public Shared rppLDEFlexure As Integer = 23
        Public Shared rppLDEBasecourse As Integer = 24
        Public Shared rppLDESubgrade As Integer = 25
        Public Shared damageHPMV As Integer = 26
        Public Shared lifeRPPSurfacingFatigue As Integer = 27
        Public Shared lifeRPPSurfacingEconomic As Integer = 28
        Public Shared rehabilitationPriority As Integer = 29
        ''' <summary>
        ''' Fields 29 to 33 are mirrored at 34 to 38 in the same order with a numeric suffix added,
        ''' so each suffixed field is its plain twin plus 5; rehabilitationPriority goes from 29 to
        ''' 34 and lifeIALGoverning from 33 to 38.
        ''' </summary>
        Public Shared lifeRPPStructuralEconomic As Integer = 30
        Public Shared lifeRPPStructuralFatigue As Integer = 31
        Public Shared lifeRPPAggregateInstability As Integer = 32
        Public Shared lifeIALGoverning As Integer = 33
        Public Shared rehabilitationPriority50 As Integer = 34
        Public Shared lifeRPPStructuralEconomic90 As Integer = 35
        Public Shared lifeRPPStructuralFatigue50 As Integer = 36
        Public Shared lifeRPPAggregateInstability50 As Integer = 37
        Public Shared lifeIALGoverning50 As Integer = 38
        Public Shared lifeUserWeighted As Integer = 39
        Public Shared lifeFWP1 As Integer = 40
        Public Shared lifeFWP2 As Integer = 41
        Public Shared distressMode As Integer = 42
        Public Shared inferredSaturation As Integer = 43
        Public Shared subsoilDrainageProspect As Integer = 44
        Public Shared drainagePriority As Integer = 45
        Public Shared CBR As Integer = 46
        Public Shared treatmentDigout As Integer = 47
        Public Shared treatmentReconstruction As Integer = 48
        ''' <summary>
        ''' The three overlay fields occupy 49 to 51, and the five depth fields follow at 52 to 56
        ''' before treatmentRehabilitation at 57.
        ''' </summary>
        Public Shared overlayUnboundRPP As Integer = 49
        Public Shared overlayUnboundGMP As Integer = 50
        Public Shared overlayAC As Integer = 51
        Public Shared depthFBS As Integer = 52
        Public Shared depthStabOverlay As Integer = 53
        Public Shared depthStabAustroads As Integer = 54
        Public Shared depthStabMakeup As Integer = 55
        Public Shared depthReconFBS As Integer = 56
        Public Shared treatmentRehabilitation As Integer = 57
        Public Shared treatmentCost As Integer = 58
        Public Shared treatmentCode As Integer = 59
        ''' <summary>
        ''' rehabYear1 and rehabYear2 sit at 60 and 61, after the treatment fields at 57 to 59.
        ''' </summary>
        Public Shared rehabYear1 As Integer = 60
        Public Shared rehabYear2 As Integer = 61
        Public Shared moduliInversions As Integer = 62
        ''' <summary>
        ''' The two rppCDF fields at 63 and 64 come first, followed by the six CDF fields at 65 to
        ''' 70 that end the structure.
        ''' </summary>
        Public Shared rppCDFBasecourse As Integer = 63
        Public Shared rppCDFSubgrade As Integer = 64
        Public Shared CDFGoverning As Integer = 65
        Public Shared CDFRutting As Integer = 66
        Public Shared CDFRoughness As Integer = 67
        Public Shared CDFCracking As Integer = 68
        Public Shared CDFFlexure As Integer = 69
        Public Shared CDFPotholing As Integer = 70
    End Structure

End Class
