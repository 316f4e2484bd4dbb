' Builds the printable nutrition report for the animal held in modSheep.Sheep into the form's
' pdocReport document and then reveals the preview controls of ppvReport. SetUpReport first turns
' the model results into labelled text lines, converting weights when modSheep.Metric is off. It
' then clears the document, sets the page header and footer and renders a fixed sequence of
' sections: requirements, animal, diet, rumen and reserves, energy and protein, passage and
' digestibility, fecal output, ration summary and feed composition. The animal type string decides
' which requirement tables appear and which lines fall in which column. ProgressBar advances by a
' fixed step after each stage.
Option Strict Off
Option Explicit On

Imports C1.Win.C1FlexGrid
Imports C1.C1Preview

Partial Public Class frmSheep
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Runs in one pass and reads only shared state: modSheep.Sheep, modSheep.Metric,
    ''' modSheep.UseRumDefAdj, modSheep.LastSimName and the cboAnimalType text. It writes to
    ''' pdocReport, ProgressBar and ppvReport. Beyond unit conversion and a few sums and ratios,
    ''' nothing is recalculated here, so the printed figures are only as current as the model state
    ''' at the moment of the call. Because pdocReport is cleared before rendering, calling this
    ''' again replaces the previous report rather than adding to it.
    ''' </summary>
    Public Sub SetUpReport()
        ' Amount added to ProgressBar.Value after each stage. With Option Strict Off, the Single
        ' sum is converted back to the Integer Value on every assignment. Counting the increments
        ' on each path, the bar reaches 84 (28 steps of 3) on the path for types containing Lamb,
        ' Kid, Ram, Billy or Wether, 81 on the other requirement path, and 30 when no feed is fed,
        ' before the final jump to 100.
        Dim ProgressStep As Single
        Dim WeightFactor As Single
        Dim DailyWeightFactor As Single
        Dim PerWeightFactor As Single
        ' Unit suffixes, each starting with a space, are appended straight after the numbers they
        ' label. Each converted number must be paired with the suffix set in the same branch
        ' below, or the figure and its unit will disagree.
        Dim MetricUnit As String
        Dim MetricDay As String
        Dim MbwUnit As String

        ' The bar restarts at zero for every report; every later stage only adds to it.
        ProgressBar.Value = 0
        ProgressStep = 3.0!
        ' Metric defaults: all three factors are 1, so values pass to Format unchanged. Only the
        ' Else branch below changes them.
        WeightFactor = 1.0!
        DailyWeightFactor = 1.0!
        PerWeightFactor = 1.0!
        ' The unit set is chosen once for the whole report. A new weight line added later needs
        ' both a factor and the matching suffix from this branch.
        If modSheep.Metric Then
            MetricUnit = " " & modSheep.RM.GetString("unKG")
            MetricDay = " " & modSheep.RM.GetString("unKGDay")
            MbwUnit = " " & modSheep.RM.GetString("unMcalKG")
        Else
            MetricUnit = " " & modSheep.RM.GetString("unLBS")
            ' WeightFactor converts plain weights. DailyWeightFactor holds the same factor but is
            ' applied to per-day quantities. For example, 50 kg × 2.204622 = 110.23 lb.
            WeightFactor = 2.204622 'This is the number of pounds in a kilogram
            MetricDay = " " & modSheep.RM.GetString("unLBSDay")
            DailyWeightFactor = 2.204622 'This is the number of pounds in a kilogram
            MbwUnit = " " & modSheep.RM.GetString("unMcalLB")
            PerWeightFactor = 0.45359 'This is the number of kilograms in a pound
        End If

        ' These strings are all built before the document is opened so that the tables can reuse
        ' them. Several of them, such as WoolDepth, WoolProduction, BCS and VDist, land in different
        ' table columns depending on the animal type.
        Dim FileLocation As String 'holds the Location of the current file
        Dim AnimalTypeLine As String 'holds the animal type line
        Dim Age As String 'Age of the animal
        Dim FBW As String 'Final body weight
        Dim SBW As String 'Shrunk body weight
        Dim SRW As String 'Standard reference weight
        Dim WoolDepth As String 'Wool depth
        Dim BCS As String 'Body condition score
        Dim WoolProduction As String 'Wool production per year
        Dim Tc As String 'Current Temperature
        Dim Tp As String 'Previous Temperature
        Dim Wind As String 'Wind speed
        Dim Rainfall As String 'Rainfall
        Dim HDist As String 'Horizontal distance traveled
        Dim VDist As String 'Vertical distance traveled
        Dim DaysPreg As String 'Number of days pregnant
        Dim DaysLact As String 'Number of days lactating
        Dim Wc As String
        Dim Yn As String 'Milk yield
        Dim PQ As String 'Milk fat content
        Dim PP As String 'Milk protein content
        Dim PredDMI As String 'Predicted DMI
        Dim DMI As String 'Dry matter intake
        Dim LevelOfDMI As String 'Level of dmi relative to body weight
        Dim LevelOfNDF As String 'Level of ndf relative to body weight
        Dim Forage As String 'Forage
        Dim CPConc As String 'Crude protein
        Dim NDFConc As String 'Neutral detergent fiber
        Dim DietaryNSC As String 'Non-structural carbohydrates
        Dim AshConc As String 'Dietary ash content 
        Dim FatConc As String 'Fat concentration
        Dim NDFI As String 'Neutral detergent fiber intake
        Dim eNDFReq As String 'Effective NDF required
        Dim eNDFI As String 'Effective NDF intake
        Dim B2 As String 'Total soluble CHO fraction
        Dim C As String 'Total neutral and acid-detergent CHO
        Dim Starch As String 'Dietary starch
        Dim MEIoverMEMaint As String 'Metabolizable energy intake above maintenance
        Dim MEI As String 'Metabolizable energy intake
        Dim DietME As String 'Dietary metabolizable energy
        Dim DietNEl As String 'Dietary net energy lactation
        Dim RumenpH As String 'Ruminal pH
        Dim RumenNBal As String 'Ruminal nitrogen balance
        Dim PeptideBal As String 'Peptide balance
        Dim CPI As String 'Crude protein intake
        Dim MPI As String 'Microbial protein intake
        Dim BactMP As String 'Bacterial microbial protein
        Dim FeedMP As String 'Feed microbial protein
        Dim MPConc As String 'Microbial protein in the diet
        Dim DIPConc As String 'Rumen degradable intake protein
        Dim SolPConc As String 'Soluble protein
        Dim UreaCost As String 'Cost of supplemental ure
        Dim KpForage As String 'Forage passage rate
        Dim KpConc As String 'Grain passage rate
        Dim KpLiquid As String 'Liquid passage rate
        Dim UndigOM As String 'Undigested organic matter
        Dim UndigCP As String 'Undigested crude protein
        Dim UndigCB1 As String 'Undigested CB1
        Dim UndigCB2 As String 'Undigested CB2
        Dim UndigCC As String 'undigested CC
        Dim UndigCHO As String 'undigested total CHO
        Dim UndigFat As String 'Undigested fat
        Dim UndigAsh As String 'Undigested ash
        Dim UndigTotal As String 'Undigested total
        Dim MicroOM As String 'microbial organic matter
        Dim MicroProtein As String 'microbial protein
        Dim MicroCHOB1 As String 'microbial CHO-B1
        Dim MicroCHOB2 As String ' microbial CHO-B2
        Dim MicroCHOC As String 'Microbial CHO-C
        Dim MicroCHO As String 'total microbial CHO
        Dim MicroFat As String ' microbial fat
        Dim MicroAsh As String 'microbial ash
        Dim MicroTotal As String 'Microbial total 
        Dim EndoOM As String 'Endogenous organic matter
        Dim EndoCP As String 'Endogenous crude protein
        Dim EndoCHOB1 As String 'Endogenous CHO-B1
        Dim EndoCHOB2 As String 'endogenous CHO-B2
        Dim EndoCHOC As String 'Endogenous CHO-C
        Dim EndoCHO As String 'total Endogenous CHO
        Dim EndoFat As String 'endogenous fat
        Dim EndoAsh As String 'endogenous ash
        Dim EndoTotal As String 'Endogenous total
        Dim TotalFecalOM As String 'total fecal organic matter 
        Dim TotalFecalCP As String 'total fecal crude protein
        Dim TotalFecalCHO As String 'total fecal cho
        Dim TotalFecalFat As String 'total fecal fat
        Dim TotalFecalAsh As String 'total fecal ash
        Dim TotalFecalOutput As String 'total fecal	output
        Dim TotalDM As String 'dry matter digestibility
        Dim TotalOM As String 'organic matter digestibility
        Dim NDF As String 'neutral detergent fiber digestibility
        Dim NDFt As String 'total NDF digestibility
        Dim CP As String 'protein digestibility
        Dim AppCP As String 'appararent protein digestibility
        Dim Fat As String 'fat digestibility
        Dim Ash As String 'ash digestibility
        Dim NDS As String 'nitrogen-free sugar digestibility 
        Dim TrueNDS As String 'true nitrogen-free sugar digestibility
        Dim TrueNDS_OM As String 'Organic matter true nitrogen digestibility 'CHANGE 3/08
        Dim Ca_Total As String 'requirement for total calcium
        Dim Ca_Maint As String 'requirement for calcium for maintenance
        Dim Ca_Lact As String 'requirement for calcium for lactation
        Dim Ca_Preg As String 'requirement for calcium for pregnancy
        Dim Ca_Growth As String
        Dim Ca_Req As String
        Dim Ca_Balance As String
        Dim P_Total As String 'requirement for total phosphorous
        Dim P_Maint As String 'requirement for phosphorous for maintenance
        Dim P_Lact As String 'requirement for phosphorous for lactation
        Dim P_Preg As String 'requirement for phosphorous for pregnancy
        Dim P_Growth As String
        Dim P_Req As String
        Dim P_Balance As String
        Dim MilkFromReservesLoss As String
        Dim MilkNPFromProteinLoss As String
        Dim DaysFor1BCS As String
        Dim BCSChange As String
        Dim LWG As String
        Dim FOMString As String
        Dim MPGrowth As String
        Dim NPGrowth As String
        Dim i As Integer
        Dim j As Integer

        'Set title block and headers and footers
        ProgressBar.Value = ProgressBar.Value + ProgressStep
        ' Left with length Len - 4 drops the last four characters: a name "ewe1.mdl" (8
        ' characters) keeps "ewe1". A name shorter than four characters gives Left a negative
        ' length, which raises an ArgumentException, so LastSimName must hold a file name before
        ' the report is built.
        FileLocation = Microsoft.VisualBasic.Left(modSheep.LastSimName, Len(modSheep.LastSimName) - 4) 'truncates off the .mdl at the end of the file name

        ' The printed type comes from the combo box display text, while every branch below tests
        ' modSheep.Sheep.AnimalType. The label and the layout therefore follow two sources, and
        ' the code expects them to agree.
        AnimalTypeLine = modSheep.RM.GetString("mnAnimalType") & ":  " & Me.cboAnimalType.Text

        ' InStr with CompareMethod.Binary is case-sensitive and matches anywhere in the string, so
        ' any type containing "Lamb" or "Kid" counts as young stock here. For young stock, Age is
        ' multiplied by 12 and shown in months, so an Age of 0.5 prints as 6. All other types show
        ' Age rounded to whole years, so 3.6 prints as 4.
        If InStr(modSheep.Sheep.AnimalType, "Lamb", CompareMethod.Binary) > 0 Or InStr(modSheep.Sheep.AnimalType, "Kid", CompareMethod.Binary) > 0 Then
            Age = modSheep.RM.GetString("mnAge") & ":  " & Format$(modSheep.Sheep.Age * 12, "0") & " " & modSheep.RM.GetString("unMO")
        Else
            Age = modSheep.RM.GetString("mnAge") & ":  " & Format$(modSheep.Sheep.Age, "0") & " " & modSheep.RM.GetString("unYR")
        End If
        ' Weights are scaled by WeightFactor, so the number and MetricUnit always switch together.
        ' FBW keeps two decimals, while SBW and SRW are rounded to whole units.
        FBW = modSheep.RM.GetString("rpFBW") & "  " & Format$(modSheep.Sheep.FBW * WeightFactor, "0.00") & MetricUnit
        SBW = modSheep.RM.GetString("rpSBW") & "  " & Format$(modSheep.Sheep.SBW * WeightFactor, "0") & MetricUnit
        ' SRWat25 uses the same WeightFactor as FBW and SBW. For example, 60 × 2.204622 = 132.28
        ' in pound mode, printed as 132 by the "0" format.
        SRW = modSheep.RM.GetString("rpSRW") & "  " & Format$(modSheep.Sheep.SRWat25 * WeightFactor, "0") & MetricUnit
        ' Wool depth and wool production are never converted; they always print in the unMM and
        ' unKGYr units whatever modSheep.Metric says. The depth unit is appended with no space in
        ' front of it.
        WoolDepth = modSheep.RM.GetString("mnWoolDepth") & ":  " & Format$(modSheep.Sheep.WoolDepth, "0") & modSheep.RM.GetString("unMM")
        WoolProduction = modSheep.RM.GetString("mnWoolProduction") & ":  " & Format$(modSheep.Sheep.Wool, "0") & " " & modSheep.RM.GetString("unKGYr")

        ProgressBar.Value = ProgressBar.Value + ProgressStep
        ' Temperatures, wind, rainfall and travel distances stay metric in both modes; only body
        ' weights and per-day masses follow the unit switch. The "0.0" format keeps one decimal,
        ' so 12.345 prints as 12.3.
        Tc = modSheep.RM.GetString("mnTemp") & ":  " & Format$(modSheep.Sheep.AmbientTemperature, "0.0") & " " & modSheep.RM.GetString("unDegC")
        Tp = modSheep.RM.GetString("mnPrevTemp") & ":  " & Format$(modSheep.Sheep.PreviousTemperature, "0.0") & " " & modSheep.RM.GetString("unDegC")
        Wind = modSheep.RM.GetString("mnWind") & ":  " & Format$(modSheep.Sheep.Wind, "0.0") & " " & modSheep.RM.GetString("unKPH")
        Rainfall = modSheep.RM.GetString("mnRainfall") & ":  " & Format$(modSheep.Sheep.Rainfall, "0") & " " & modSheep.RM.GetString("unMMDay")
        HDist = modSheep.RM.GetString("mnHDist") & ":  " & Format$(modSheep.Sheep.HDist, "0.0") & " " & modSheep.RM.GetString("unKMDay")
        VDist = modSheep.RM.GetString("mnVDist") & ":  " & Format$(modSheep.Sheep.VDist, "0.0") & " " & modSheep.RM.GetString("unKMDay")
        ' "Fixed" is the VB named format with two decimals and at least one digit before the
        ' point, so a score of 3.256 prints as 3.26 and 0.5 prints as 0.50.
        BCS = modSheep.RM.GetString("rpBCS") & "  " & Format$(modSheep.Sheep.BCS, "Fixed")

        ' Days pregnant and days in milk are rounded to whole days and carry no unit suffix.
        DaysPreg = modSheep.RM.GetString("mnDaysPreg") & ":  " & Format$(modSheep.Sheep.DaysPreg, "0")

        DaysLact = modSheep.RM.GetString("mnDaysinMilk") & ":  " & Format$(modSheep.Sheep.DaysinMilk, "0")

        ' Lamb birth weight is a single weight rather than a daily rate, so it uses the plain
        ' WeightFactor and MetricUnit pair and keeps two decimals.
        Wc = modSheep.RM.GetString("mnLambBW") & ":  " & Format$(modSheep.Sheep.LambBirthWeight * WeightFactor, "0.00") & MetricUnit
        ' Per-day quantities use DailyWeightFactor together with MetricDay, so the figure and its unit
        ' change together.
        Yn = modSheep.RM.GetString("rpMilkYield") & "  " & Format$(modSheep.Sheep.MilkYield * DailyWeightFactor, "0.000") & MetricDay
        ' Milk fat and milk protein are already percentages. They get no conversion, and unPercent
        ' is appended directly with no space.
        PQ = modSheep.RM.GetString("rpMilkFat") & "  " & Format$(modSheep.Sheep.MilkFatPercent, "Fixed") & modSheep.RM.GetString("unPercent")
        PP = modSheep.RM.GetString("rpMilkProtein") & "  " & Format$(modSheep.Sheep.MilkProteinPercent, "Fixed") & modSheep.RM.GetString("unPercent")
        ' Predicted and actual intake use the daily pair. A DMI of 1.8 becomes 1.8 × 2.204622 =
        ' 3.968 in pound mode, which "Fixed" prints as 3.97.
        PredDMI = modSheep.RM.GetString("rpPredDMI") & "  " & Format$(modSheep.Sheep.PredDMI * DailyWeightFactor, "Fixed") & MetricDay
        DMI = modSheep.RM.GetString("rpDMI") & "  " & Format$(modSheep.Sheep.DMI * DailyWeightFactor, "Fixed") & MetricDay


        ProgressBar.Value = ProgressBar.Value + ProgressStep
        ' Levels relative to body weight and the dietary concentrations that follow are ratios, so
        ' they carry no factor and print the same in both unit modes.
        LevelOfDMI = modSheep.RM.GetString("rpLevelOfDMI") & "  " & Format$(modSheep.Sheep.LevelOfDMI, "0.00") & " " & modSheep.RM.GetString("unPerBW")
        LevelOfNDF = modSheep.RM.GetString("rpLevelOfNDF") & "  " & Format$(modSheep.Sheep.LevelOfNDF, "0.00") & " " & modSheep.RM.GetString("unPerBW")
        Forage = modSheep.RM.GetString("rpForage") & "  " & Format$(modSheep.Sheep.ForageConc, "0.0") & " " & modSheep.RM.GetString("unPerDM")
        CPConc = modSheep.RM.GetString("rpDietCP") & "  " & Format$(modSheep.Sheep.CPConc, "0.0") & " " & modSheep.RM.GetString("unPerDM")
        NDFConc = modSheep.RM.GetString("rpDietNDF") & "  " & Format$(modSheep.Sheep.NDFConc, "0.0") & " " & modSheep.RM.GetString("unPerDM")
        DietaryNSC = modSheep.RM.GetString("rpDietNSC") & "  " & Format$(modSheep.Sheep.DietaryNSC, "0.0") & " " & modSheep.RM.GetString("unPerDM")
        AshConc = modSheep.RM.GetString("rpDietAsh") & "  " & Format$(modSheep.Sheep.AshConc, "0.0") & " " & modSheep.RM.GetString("unPerDM")
        FatConc = modSheep.RM.GetString("rpDietFat") & "  " & Format$(modSheep.Sheep.FatConc, "0.0") & " " & modSheep.RM.GetString("unPerDM")
        ' NDF intake, eNDF required and eNDF intake are all per-day masses. They share
        ' DailyWeightFactor and three decimals, so the three lines can be compared directly on the
        ' page.
        NDFI = modSheep.RM.GetString("rpNDFI") & "  " & Format$(modSheep.Sheep.NDFI * DailyWeightFactor, "0.000") & MetricDay
        eNDFReq = modSheep.RM.GetString("rpeNDFReq") & "  " & Format$(modSheep.Sheep.EffectiveNDFRequired * DailyWeightFactor, "0.000") & MetricDay
        eNDFI = modSheep.RM.GetString("rpeNDFI") & "  " & Format$(modSheep.Sheep.TotaleNDF * DailyWeightFactor, "0.000") & MetricDay
        ' B2 and C each put two figures on one line. The first is the total in grams per day with
        ' the " ###0" pattern, which rounds to an integer after a leading space, so 52.6 becomes "
        ' 53". The second is the concentration as a percentage of NDF intake, with one decimal.
        B2 = modSheep.RM.GetString("rpB2") & "  " & Format$(modSheep.Sheep.TotalCB2, " ###0") & " " & modSheep.RM.GetString("unGDay") & "  " & Format$(modSheep.Sheep.CB2Conc, "0.0") & " " & modSheep.RM.GetString("unPerNDFI")
        C = modSheep.RM.GetString("rpC") & "  " & Format$(modSheep.Sheep.TotalCC, " ###0") & " " & modSheep.RM.GetString("unGDay") & "  " & Format$(modSheep.Sheep.CCConc, "0.0") & " " & modSheep.RM.GetString("unPerNDFI")
        ' Starch is shown as a percentage of DMI. IIf is a function, so both of its value
        ' arguments are evaluated before the choice is made; the DMI > 0 test then picks 0 when
        ' there is no intake. Example: TotalStarch 0.3 and DMI 1.5 give 0.3 × 100 / 1.5 = 20,
        ' printed as " 20.00".
        Starch = modSheep.RM.GetString("rpStarch") & "  " & Format$(IIf(modSheep.Sheep.DMI > 0.0!, modSheep.Sheep.TotalStarch * 100 / modSheep.Sheep.DMI, 0), " #0.00") & " " & modSheep.RM.GetString("unPerDM")

        ProgressBar.Value = ProgressBar.Value + ProgressStep
        ' The ratio of ME intake to maintenance has no unit. MEI stays in Mcal per day in both
        ' modes, because an energy rate involves no weight.
        MEIoverMEMaint = modSheep.RM.GetString("rpMEIoverMaint") & "  " & Format$(modSheep.Sheep.MEIoverMEMaint, "0.000")
        MEI = modSheep.RM.GetString("rpMEI") & "  " & Format$(modSheep.Sheep.MEI, "0.000") & " " & modSheep.RM.GetString("unMcalDay")
        ' Energy per unit of weight is converted by multiplying by kilograms per pound, because
        ' the weight sits in the denominator. For example, 2.500 Mcal per kg × 0.45359 = 1.134
        ' Mcal per lb. In metric mode PerWeightFactor is 1 and the value passes through unchanged.
        DietME = modSheep.RM.GetString("rpDietME") & "  " & Format$(modSheep.Sheep.TotalMEConc * PerWeightFactor, "0.000") & MbwUnit
        ' Net energy for lactation uses the same per-weight conversion and MbwUnit as DietME, so
        ' both energy densities are always printed in the same unit.
        DietNEl = modSheep.RM.GetString("rpDietNEl") & "  " & Format$(modSheep.Sheep.TotalNElConc * PerWeightFactor, "0.000") & MbwUnit
        ' pH uses "Fixed", so 6.2 prints as 6.20.
        RumenpH = modSheep.RM.GetString("rpRumenpH") & "  " & Format$(modSheep.Sheep.pH, "Fixed")
        ' One string spans two lines: the balance in grams per day, then a line break and five
        ' spaces of indent before the percentage of requirement. The peptide balance on the next
        ' line has the same shape, so each adds two lines to the cell it lands in.
        RumenNBal = modSheep.RM.GetString("rpRumenNBal") & "  " & Format$(modSheep.Sheep.RumenNBal, "0.00") & " " & modSheep.RM.GetString("rpGrdGrDay") & vbCrLf & "     " & modSheep.RM.GetString("unPerOfReq") & ": " & Format$(modSheep.Sheep.RumenNBalper, "0.0")
        PeptideBal = modSheep.RM.GetString("rpPeptideBal") & "  " & Format$(modSheep.Sheep.PEPBAL, "0.00") & " " & modSheep.RM.GetString("rpGrdGrDay") & vbCrLf & "     " & modSheep.RM.GetString("unPerOfReq") & ": " & Format$(modSheep.Sheep.PEPBALper, "0.0")
        ' TotalCP is multiplied by 1000 to print grams per day, so 0.215 becomes 215. MPI and the
        ' bacterial and feed MP lines are printed as stored, rounded to whole grams.
        CPI = modSheep.RM.GetString("rpCPI") & "  " & Format$(modSheep.Sheep.TotalCP * 1000, "0") & " " & modSheep.RM.GetString("rpGrdGrDay")
        MPI = modSheep.RM.GetString("rpMPI") & "  " & Format$(modSheep.Sheep.MPI, "0") & " " & modSheep.RM.GetString("rpGrdGrDay")

        ProgressBar.Value = ProgressBar.Value + ProgressStep
        BactMP = modSheep.RM.GetString("rpBactMP") & "  " & Format$(modSheep.Sheep.MPBact, "0") & " " & modSheep.RM.GetString("rpGrdGrDay")
        FeedMP = modSheep.RM.GetString("rpFeedMP") & "  " & Format$(modSheep.Sheep.MPFeed, "0") & " " & modSheep.RM.GetString("rpGrdGrDay")
        ' MPConc is per kilogram of DMI, and DIPConc and SolPConc are percentages of CP. None of
        ' these follow the unit switch.
        MPConc = modSheep.RM.GetString("rpMPConc") & "  " & Format$(modSheep.Sheep.MPConc, "0.0") & " " & modSheep.RM.GetString("unGKGDMI")
        DIPConc = modSheep.RM.GetString("rpDIPConc") & "  " & Format$(modSheep.Sheep.DIPConc, "0.0") & " " & modSheep.RM.GetString("unPerCP")
        SolPConc = modSheep.RM.GetString("rpSolP") & "  " & Format$(modSheep.Sheep.SolPConc, "0.0") & " " & modSheep.RM.GetString("unPerCP")
        ' Urea cost is an energy figure in Mcal per day with three decimals, not a money amount.
        UreaCost = modSheep.RM.GetString("rpUreaCost") & "  " & Format$(modSheep.Sheep.UreaCost, "0.000") & " " & modSheep.RM.GetString("unMcalDay")
        ' Passage rates print with two decimals as percent per hour.
        KpForage = modSheep.RM.GetString("rpForageKp") & "  " & Format$(modSheep.Sheep.KpForage, "0.00") & " " & modSheep.RM.GetString("unPerHR")
        KpConc = modSheep.RM.GetString("rpGrainKp") & "  " & Format$(modSheep.Sheep.KpConc, "0.00") & " " & modSheep.RM.GetString("unPerHR")
        KpLiquid = modSheep.RM.GetString("rpLiquidKp") & "  " & Format$(modSheep.Sheep.KpLiquid, "0.00") & " " & modSheep.RM.GetString("unPerHR")

        ProgressBar.Value = ProgressBar.Value + ProgressStep
        ' The fecal figures are bare numbers with one decimal and no label or unit. The row and
        ' column headers of the fecal tables further down give them their meaning.
        UndigOM = Format$(modSheep.Sheep.UndigOM, "0.0")
        UndigCP = Format$(modSheep.Sheep.UndigCP, "0.0")
        UndigCB1 = Format$(modSheep.Sheep.UndigCB1, "0.0")
        UndigCB2 = Format$(modSheep.Sheep.UndigCB2, "0.0")
        UndigCC = Format$(modSheep.Sheep.UndigCC, "0.0")
        UndigCHO = Format$(modSheep.Sheep.UndigCHO, "0.0")
        UndigFat = Format$(modSheep.Sheep.UndigFat, "0.0")
        UndigAsh = Format$(modSheep.Sheep.UndigAsh, "0.0")
        UndigTotal = Format$(modSheep.Sheep.UndigTotal, "0.0")
        MicroOM = Format$(modSheep.Sheep.MicroOM, "0.0")
        MicroProtein = Format$(modSheep.Sheep.MicroProtein, "0.0")
        MicroCHOB1 = Format$(modSheep.Sheep.MicroCHOB1, "0.0")
        MicroCHOB2 = Format$(modSheep.Sheep.MicroCHOB2, "0.0")
        MicroCHOC = Format$(modSheep.Sheep.MicroCHOC, "0.0")
        MicroCHO = Format$(modSheep.Sheep.MicroCHO, "0.0")
        MicroFat = Format$(modSheep.Sheep.MicroFat, "0.0")
        MicroAsh = Format$(modSheep.Sheep.MicroAsh, "0.0")
        MicroTotal = Format$(modSheep.Sheep.MicroTotal, "0.0")

        ProgressBar.Value = ProgressBar.Value + ProgressStep

        ' The endogenous strings fill row 3 of the fecal output table. The carbohydrate table also
        ' uses the raw Endo numbers for its own sums, not these rounded strings.
        EndoOM = Format$(modSheep.Sheep.EndoOM, "0.0")
        EndoCP = Format$(modSheep.Sheep.EndoCP, "0.0")
        EndoCHOB1 = Format$(modSheep.Sheep.EndoCHOB1, "0.0")
        EndoCHOB2 = Format$(modSheep.Sheep.EndoCHOB2, "0.0")
        EndoCHOC = Format$(modSheep.Sheep.EndoCHOC, "0.0")
        EndoCHO = Format$(modSheep.Sheep.EndoCHO, "0.0")
        EndoFat = Format$(modSheep.Sheep.EndoFat, "0.0")
        EndoAsh = Format$(modSheep.Sheep.EndoAsh, "0.0")
        EndoTotal = Format$(modSheep.Sheep.EndoTotal, "0.0")
        ' The total fecal strings fill the last row of the fecal output table, one per component
        ' column.
        TotalFecalOM = Format$(modSheep.Sheep.TotalFecalOM, "0.0")
        TotalFecalCP = Format$(modSheep.Sheep.TotalFecalCP, "0.0")
        TotalFecalCHO = Format$(modSheep.Sheep.TotalFecalCHO, "0.0")
        TotalFecalFat = Format$(modSheep.Sheep.TotalFecalFat, "0.0")
        TotalFecalAsh = Format$(modSheep.Sheep.TotalFecalAsh, "0.0")
        TotalFecalOutput = Format$(modSheep.Sheep.TotalFecalOutput, "0.0")

        ' FOMString ends up in the centre cell of the footer. FOM_CNCPS uses the rpFOM_CNCPS
        ' label, and any other mode except FOM_DMI uses rpFOM_IDM; in both cases rpRumNDefON is
        ' appended when UseRumDefAdj is set. Under FOM_DMI only rpSS_RumNDefON can appear. With
        ' UseRumDefAdj off, the string stays empty and the footer centre is left blank.
        FOMString = ""
        If modSheep.Sheep.FOM_Mode <> clsSheep.FOM_Mode_Enum.FOM_DMI Then
            If modSheep.Sheep.FOM_Mode = clsSheep.FOM_Mode_Enum.FOM_CNCPS Then
                FOMString = modSheep.RM.GetString("rpFOM_CNCPS")
            Else
                FOMString = modSheep.RM.GetString("rpFOM_IDM")
            End If
            If modSheep.UseRumDefAdj Then
                FOMString = FOMString & modSheep.RM.GetString("rpRumNDefON")
            End If
        Else
            If modSheep.UseRumDefAdj Then
                FOMString = modSheep.RM.GetString("rpSS_RumNDefON")
            End If
        End If

        ProgressBar.Value = ProgressBar.Value + ProgressStep
        ' "Percent" multiplies by 100 and prints two decimals and a percent sign. These
        ' digestibilities are therefore held as fractions: 0.654 prints as 65.40%.
        TotalDM = modSheep.RM.GetString("rpTotalDM") & "  " & Format$(modSheep.Sheep.TotalDM_per, "Percent")
        TotalOM = modSheep.RM.GetString("rpTotalOM") & "  " & Format$(modSheep.Sheep.TotalOM_per, "Percent")
        NDF = modSheep.RM.GetString("rpRumNDF") & "  " & Format$(modSheep.Sheep.RuminalNDF, "Percent")
        NDFt = modSheep.RM.GetString("rpTotalNDF") & "  " & Format$(modSheep.Sheep.TotalNDF_per, "Percent")
        AppCP = modSheep.RM.GetString("rpAppCP") & "  " & Format$(modSheep.Sheep.ApparentCP, "Percent")
        CP = modSheep.RM.GetString("rpTrueCP") & "  " & Format$(modSheep.Sheep.TrueCP, "Percent")
        Fat = modSheep.RM.GetString("rpFat") & "  " & Format$(modSheep.Sheep.TotalFat_per, "Percent")
        Ash = modSheep.RM.GetString("rpAsh") & "  " & Format$(modSheep.Sheep.TotalAsh_per, "Percent")
        NDS = modSheep.RM.GetString("rpAppNDS") & "  " & Format$(modSheep.Sheep.AppNDS, "Percent")
        TrueNDS = modSheep.RM.GetString("rpTrueNDS") & "  " & Format$(modSheep.Sheep.TrueNDS, "Percent")
        TrueNDS_OM = modSheep.RM.GetString("rpTrueNDS_om") & "  " & Format$(modSheep.Sheep.TrueNDS_OM, "Percent")

        ' Calcium and phosphorus are rounded to whole numbers with no unit; the unit is in the
        ' requirement table headers. These strings are reused in whichever requirement table is
        ' rendered.
        Ca_Total = Format$(modSheep.Sheep.Total_Ca, "0")
        Ca_Maint = Format$(modSheep.Sheep.CaMaint, "0")
        Ca_Lact = Format$(modSheep.Sheep.CaLact, "0")
        Ca_Preg = Format$(modSheep.Sheep.CaPreg, "0")
        Ca_Growth = Format$(modSheep.Sheep.CaGrowth, "0")
        Ca_Req = Format$(modSheep.Sheep.Ca_Req, "0")
        Ca_Balance = Format$(modSheep.Sheep.Ca_Balance, "0")

        P_Total = Format$(modSheep.Sheep.Total_P, "0")
        P_Maint = Format$(modSheep.Sheep.PMaint, "0")
        P_Lact = Format$(modSheep.Sheep.PLact, "0")
        P_Preg = Format$(modSheep.Sheep.PPreg, "0")
        P_Growth = Format$(modSheep.Sheep.PGrowth, "0")
        P_Req = Format$(modSheep.Sheep.P_Req, "0")
        P_Balance = Format$(modSheep.Sheep.P_Balance, "0")

        ProgressBar.Value = ProgressBar.Value + ProgressStep

        ' Milk from reserves is a daily mass and follows the daily pair. Milk protein from
        ' reserves stays in whole grams per day in both modes.
        MilkFromReservesLoss = modSheep.RM.GetString("rpMilkFromFat") & "  " & Format$(modSheep.Sheep.MilkFromReservesLoss * DailyWeightFactor, "0.000") & MetricDay
        MilkNPFromProteinLoss = modSheep.RM.GetString("rpMilkNPFromProteinLoss") & "  " & Format$(modSheep.Sheep.MilkProteinFromReservesLoss, "0") & " " & modSheep.RM.GetString("rpGrdGrDay")
        ' Only when the text form of DaysFor1BCSChange equals "Infinity" is the unInfinite label
        ' printed. Otherwise the absolute value is rounded to whole days, so -45.3 and 45.3 both
        ' print as 45.
        If CStr(modSheep.Sheep.DaysFor1BCSChange) <> "Infinity" Then
            DaysFor1BCS = modSheep.RM.GetString("rpDaysFor1BCS") & "  " & Format$(System.Math.Abs(modSheep.Sheep.DaysFor1BCSChange), "0") & " " & modSheep.RM.GetString("unDays")
        Else
            DaysFor1BCS = modSheep.RM.GetString("rpDaysFor1BCS") & "  " & modSheep.RM.GetString("unInfinite")
        End If
        ' Condition score change keeps four decimals, so small daily changes such as 0.00123 still
        ' show as 0.0012.
        BCSChange = modSheep.RM.GetString("rpBCSChange") & "  " & Format$(modSheep.Sheep.CS_Variation, "0.0000")

        ' For types containing Lamb or Kid, LWG prints as a whole number with the grams-per-day
        ' label and no conversion. For other types it goes through the daily pair with three
        ' decimals: in pound mode 0.125 becomes 0.276.
        If InStr(modSheep.Sheep.AnimalType, "Lamb", CompareMethod.Binary) > 0 Or InStr(modSheep.Sheep.AnimalType, "Kid", CompareMethod.Binary) > 0 Then
            LWG = modSheep.RM.GetString("rpLWC") & "  " & Format$(modSheep.Sheep.LWG, "0") & " " & modSheep.RM.GetString("rpGrdGrDay")
        Else
            LWG = modSheep.RM.GetString("rpLWC") & "  " & Format$(modSheep.Sheep.LWG * DailyWeightFactor, "0.000") & MetricDay
        End If
        ' The MP and NP growth lines are printed only on the path for types containing Lamb, Kid,
        ' Ram, Billy or Wether, as two loose lines under the rpEPMMsg2 heading.
        MPGrowth = modSheep.RM.GetString("rpMPGrLWG") & "  " & Format$(modSheep.Sheep.MPGrowth, "0") & " " & modSheep.RM.GetString("rpGrdGrDay")
        NPGrowth = modSheep.RM.GetString("rpNPGrLWG") & "  " & Format$(modSheep.Sheep.NPGrowth, "0") & " " & modSheep.RM.GetString("rpGrdGrDay")


        ProgressBar.Value = ProgressBar.Value + ProgressStep
        ' RStitle and RSSectionTitle act mainly as style holders. RStitle's Style is passed to
        ' RenderInlineText for headings, and its font is reassigned before each use.
        ' RSSectionTitle's font is copied into the title cell of each section table.
        Dim RStitle As New C1.C1Preview.RenderText(pdocReport)
        Dim RSPageHeader As New C1.C1Preview.RenderText(pdocReport)
        Dim RSSectionTitle As New C1.C1Preview.RenderText(pdocReport)
        Dim RS As New C1.C1Preview.RenderText(pdocReport)
        ' The RSSectionTitle font, Arial 12 bold, is reused as the title font of each section table.
        RSSectionTitle.Style.Font = New Font("Arial", 12, FontStyle.Bold)
        RS.Style.Font = New Font("Arial", 10, FontStyle.Bold)

        ' MeasurementDevice is Shared on C1PrintDocument and is set on the class rather than on
        ' pdocReport, so text is measured against the printer for every print document, not only
        ' this one.
        C1.C1Preview.C1PrintDocument.MeasurementDevice = MeasurementDeviceEnum.Printer
        ' Everything from here to EndDoc works on the form's pdocReport through the With block.
        With pdocReport
            ' Clear discards whatever the previous run rendered, so the layout and content below
            ' always start from an empty document.
            .Clear()
            .AllowNonReflowableDocs = True 'for the pdf filter
            .DefaultUnit = UnitTypeEnum.Inch


            .PageLayout.PageSettings.LeftMargin = CType(1 / 2, C1.C1Preview.Unit)
            .PageLayout.PageSettings.RightMargin = CType(1 / 2, C1.C1Preview.Unit)
            .PageLayout.PageSettings.TopMargin = CType(1 / 2, C1.C1Preview.Unit)
            .PageLayout.PageSettings.BottomMargin = CType(1 / 2, C1.C1Preview.Unit)

            ' The page header repeats the simulation name without its extension on every page. It
            ' is centred, in 12-point Arial bold, in a 0.4-inch band.
            RSPageHeader.Style.Font = New Font("Arial", 12, FontStyle.Bold)
            RSPageHeader.Style.TextAlignHorz = AlignHorzEnum.Center

            RSPageHeader.Text = FileLocation
            .PageLayout.PageHeader = RSPageHeader

            .PageLayout.PageHeader.Height = New C1.C1Preview.Unit(0.4, UnitTypeEnum.Inch)

            ' The footer is a one-row, three-column table whose grid lines are made transparent.
            ' The date goes on the left, the FOM mode text in the centre and the page number on
            ' the right; the three widths add up to 9 inches.
            Dim footer As New RenderTable(1, 3)
            With footer
                .Style.Font = New Font("Arial", 8, FontStyle.Bold)
                .Style.GridLines.All = New LineDef(Color.Transparent)
                .Cols(0).Style.TextAlignHorz = AlignHorzEnum.Left
                .Cols(0).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)
                .Cols(1).Style.TextAlignHorz = AlignHorzEnum.Center
                .Cols(1).Width = New C1.C1Preview.Unit(7, UnitTypeEnum.Inch)
                .Cols(2).Style.TextAlignHorz = AlignHorzEnum.Right
                .Cols(2).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)

                ' Now is formatted as a two-digit day, an abbreviated month name and a four-digit
                ' year. The month name follows the current culture.
                .Cells(0, 0).Text = Format(Now, "dd MMM yyyy")
                ' When FOMString is empty the centre cell gets no text.
                If FOMString <> "" Then
                    .Cells(0, 1).Text = FOMString
                End If
                ' The square brackets mark a C1 text expression that is evaluated when pages are
                ' laid out, so PageNo and PageCount are the actual page numbers. Both branches of
                ' the iif yield the same "Page n of m" text.
                .Cells(0, 2).Text = "[iif(PageNo=1, ""Page "" & PageNo & "" of "" & PageCount, ""Page "" & PageNo & "" of "" & PageCount)]"
            End With

            .PageLayout.PageFooter = footer
            .PageLayout.PageFooter.Height = New C1.C1Preview.Unit(0.2, UnitTypeEnum.Inch)

            ' The page header and footer are assigned before StartDoc so they apply from the first
            ' page. Every Render and NewPage call below has to come between StartDoc and EndDoc.
            .StartDoc()

            ' With no feed quantity, the whole body of the report is skipped and only the
            ' rpRS_NoRation message is printed, under the same header and footer. The progress bar
            ' then stays at 30 until the final jump to 100.
            If modSheep.Sheep.TotalQtyFed > 0 Then
                ' Types containing none of "Lamb", "Kid", "Ram", "Billy" or "Wether" take this
                ' branch, which lists maintenance, lactation and pregnancy requirements. The
                ' matches are partial and case-sensitive, so "Sheep Wether" goes to the other
                ' branch.
                If (InStr(modSheep.Sheep.AnimalType, "Lamb", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Kid", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Ram", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Billy", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Wether", CompareMethod.Binary) = 0) Then

                    RStitle.Style.Font = New Font("Arial", 12, FontStyle.Bold)
                    .RenderInlineText(modSheep.RM.GetString("rpEPMTitle") & vbCrLf & vbCrLf, RStitle.Style)

                    ' The requirement table has 8 rows (header, intake, total requirement,
                    ' maintenance, cold stress, lactation, pregnancy, balance) and 5 columns
                    ' (label, ME, MP, Ca, P). The nested loop runs j over rows 0 to 7 and i over
                    ' columns 0 to 4 and touches every cell, which fixes the table size. The
                    ' border loop further down reads Rows.Count and Cols.Count from that size.
                    Dim RTEPMMEreq As New C1.C1Preview.RenderTable(pdocReport)
                    For i = 0 To 4
                        For j = 0 To 7
                            Dim RTEPMMEreqText As New C1.C1Preview.RenderText(pdocReport)
                            ' Font rules for the RenderText placed in each cell: row 0 is bold,
                            ' then column 0 is overridden so only rows 1, 2 and 7 (intake, total
                            ' requirement, balance) are bold there. This leaves the empty top-left
                            ' cell and the indented sub-rows in regular type.
                            If j = 0 Then
                                RTEPMMEreqText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                            Else
                                RTEPMMEreqText.Style.Font = New Font("Arial", 10)
                            End If
                            If i = 0 Then
                                If j = 1 Or j = 2 Or j = 7 Then
                                    RTEPMMEreqText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                                Else
                                    RTEPMMEreqText.Style.Font = New Font("Arial", 10)
                                End If
                            End If
                            ' The format string is empty, so each placeholder text is an empty
                            ' string; j and i are passed in but not used by it.
                            RTEPMMEreqText.Text = String.Format("", j, i)
                            RTEPMMEreq.Cells(j, i).RenderObject = RTEPMMEreqText
                        Next j
                    Next i
                    ' Widths total 6.5 inches: 2.5 for the labels and 1 inch for each of the four
                    ' nutrient columns.
                    RTEPMMEreq.Cols(0).Width = New C1.C1Preview.Unit(2.5, UnitTypeEnum.Inch)
                    RTEPMMEreq.Cols(1).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)
                    RTEPMMEreq.Cols(2).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)
                    RTEPMMEreq.Cols(3).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)
                    RTEPMMEreq.Cols(4).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)
                    ' The shaded rows are the same rows that get bold labels, so intake, total
                    ' requirement and balance stand out from the indented parts of the
                    ' requirement.
                    RTEPMMEreq.Rows(1).Style.BackColor = Color.WhiteSmoke
                    RTEPMMEreq.Rows(2).Style.BackColor = Color.WhiteSmoke
                    RTEPMMEreq.Rows(7).Style.BackColor = Color.WhiteSmoke

                    ' Each header holds the nutrient name and its unit on two lines. This is why
                    ' row 0 is later given a fixed 0.5-inch height.
                    RTEPMMEreq.Cells(0, 1).Text = modSheep.RM.GetString("rpGrdME") & vbCrLf & modSheep.RM.GetString("rpGrdMcalDay")
                    RTEPMMEreq.Cells(0, 2).Text = modSheep.RM.GetString("rpGrdMP") & vbCrLf & modSheep.RM.GetString("rpGrdGrDay")
                    RTEPMMEreq.Cells(0, 3).Text = modSheep.RM.GetString("rpGrdCa") & vbCrLf & modSheep.RM.GetString("rpGrdGrDay")
                    RTEPMMEreq.Cells(0, 4).Text = modSheep.RM.GetString("rpGrdP") & vbCrLf & modSheep.RM.GetString("rpGrdGrDay")

                    RTEPMMEreq.Cells(1, 0).Text = modSheep.RM.GetString("rpGrdIntake")
                    ' ME keeps three decimals and MP is rounded to whole grams. Ca and P reuse the
                    ' strings formatted earlier, so both requirement tables round each nutrient
                    ' the same way.
                    RTEPMMEreq.Cells(1, 1).Text = Format(modSheep.Sheep.MEI, "0.000")
                    RTEPMMEreq.Cells(1, 2).Text = Format(modSheep.Sheep.MPI, "0")
                    RTEPMMEreq.Cells(1, 3).Text = Ca_Total
                    RTEPMMEreq.Cells(1, 4).Text = P_Total
                    RTEPMMEreq.Cells(2, 0).Text = modSheep.RM.GetString("rpGrdTotalReq")
                    RTEPMMEreq.Cells(2, 1).Text = Format(modSheep.Sheep.METotal, "0.000")
                    RTEPMMEreq.Cells(2, 2).Text = Format(modSheep.Sheep.MPTotal, "0")
                    RTEPMMEreq.Cells(2, 3).Text = Ca_Req
                    RTEPMMEreq.Cells(2, 4).Text = P_Req

                    ' The five leading spaces indent the parts of the total requirement under the
                    ' total row.
                    RTEPMMEreq.Cells(3, 0).Text = "     " & modSheep.RM.GetString("rpGrdMaint")
                    RTEPMMEreq.Cells(3, 1).Text = Format(modSheep.Sheep.MEm_WO_ColdStress, "0.000")
                    RTEPMMEreq.Cells(3, 2).Text = Format(modSheep.Sheep.MPMaint, "0")
                    RTEPMMEreq.Cells(3, 3).Text = Ca_Maint
                    RTEPMMEreq.Cells(3, 4).Text = P_Maint

                    RTEPMMEreq.Cells(4, 0).Text = "     " & modSheep.RM.GetString("rpGrdMaintCS")
                    ' Cold stress is not held as its own value; it is maintenance ME minus
                    ' maintenance ME without cold stress. For example, MEMaint 3.200 and
                    ' MEm_WO_ColdStress 2.900 give 0.300. MP, Ca and P have no cold-stress share
                    ' here, so those cells show a dash.
                    RTEPMMEreq.Cells(4, 1).Text = Format(modSheep.Sheep.MEMaint - modSheep.Sheep.MEm_WO_ColdStress, "0.000")
                    RTEPMMEreq.Cells(4, 2).Text = "-"
                    RTEPMMEreq.Cells(4, 3).Text = "-"
                    RTEPMMEreq.Cells(4, 4).Text = "-"

                    RTEPMMEreq.Cells(5, 0).Text = "     " & modSheep.RM.GetString("rpGrdLactation")
                    RTEPMMEreq.Cells(5, 1).Text = Format(modSheep.Sheep.MELact, "0.000")
                    RTEPMMEreq.Cells(5, 2).Text = Format(modSheep.Sheep.MPLact, "0")
                    RTEPMMEreq.Cells(5, 3).Text = Ca_Lact
                    RTEPMMEreq.Cells(5, 4).Text = P_Lact

                    RTEPMMEreq.Cells(6, 0).Text = "     " & modSheep.RM.GetString("rpGrdPregnancy")
                    RTEPMMEreq.Cells(6, 1).Text = Format(modSheep.Sheep.MEPreg, "0.000")
                    RTEPMMEreq.Cells(6, 2).Text = Format(modSheep.Sheep.MPPreg, "0")
                    RTEPMMEreq.Cells(6, 3).Text = Ca_Preg
                    RTEPMMEreq.Cells(6, 4).Text = P_Preg

                    ' The balance row takes ME and MP balances from the model, and the Ca and P
                    ' balances from the strings formatted earlier.
                    RTEPMMEreq.Cells(7, 0).Text = modSheep.RM.GetString("rpGrdBalance")
                    RTEPMMEreq.Cells(7, 1).Text = Format(modSheep.Sheep.MEBalance, "0.000")
                    RTEPMMEreq.Cells(7, 2).Text = Format(modSheep.Sheep.MPBalance, "0")
                    RTEPMMEreq.Cells(7, 3).Text = Ca_Balance
                    RTEPMMEreq.Cells(7, 4).Text = P_Balance
                    RTEPMMEreq.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand 'Contract, Automatic, Expand
                    'dont want a huge padding when rowsizingmode is set to contract, but we dont want it too small when the header is the only line in it.
                    RTEPMMEreq.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                    RTEPMMEreq.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)

                    ProgressBar.Value = ProgressBar.Value + ProgressStep

                    ' Every cell gets a 0.5-point dark grey border and vertical centring. Column 0
                    ' is left-aligned for labels and the numeric columns are centred.
                    For i = 0 To RTEPMMEreq.Cols.Count - 1
                        For j = 0 To RTEPMMEreq.Rows.Count - 1
                            RTEPMMEreq.Cells(j, i).Style.Borders.All = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                            If i = 0 Then
                                RTEPMMEreq.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left 'left align
                            Else
                                RTEPMMEreq.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                            End If
                            RTEPMMEreq.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center
                        Next j
                    Next i

                    ' Row 0 is made 0.5 inch tall to fit the two-line name-and-unit headers.
                    RTEPMMEreq.Rows(0).Height = New C1.C1Preview.Unit(0.5, UnitTypeEnum.Inch)

                    'i tried top row of table (header) set FONT = bold, but failed. I resorted to making individual cells bold that need it.

                    RTEPMMEreq.Cells(1, 0).Style.Borders.Top = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                    RTEPMMEreq.Cells(1, 1).Style.Borders.Top = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                    RTEPMMEreq.Cells(1, 2).Style.Borders.Top = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                    RTEPMMEreq.Cells(1, 3).Style.Borders.Top = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)


                    ' RenderBlock places the finished table in the document flow, so all cell text
                    ' and styles must be set before this call.
                    .RenderBlock(RTEPMMEreq)

                    ProgressBar.Value = ProgressBar.Value + ProgressStep
                    ' This branch does not start a new page, so the animal table follows on the
                    ' same page after two blank lines.
                    .RenderInlineText(vbCrLf & vbCrLf)
                Else
                    ' Types containing Lamb, Kid, Ram, Billy or Wether get a requirement table
                    ' with a growth row instead of lactation and pregnancy rows. It is followed by
                    ' a body-composition table and the growth MP and NP lines, then a new page.
                    RStitle.Style.Font = New Font("Arial", 12, FontStyle.Bold)
                    .RenderInlineText(modSheep.RM.GetString("rpEPMTitle") & vbCrLf & vbCrLf, RStitle.Style)

                    ' Seven rows this time: header, intake, total requirement, maintenance, cold
                    ' stress, growth and balance. The bold and shaded label rows are 1, 2 and 6 to
                    ' match this layout.
                    Dim RTEPMME As New C1.C1Preview.RenderTable(pdocReport)
                    For i = 0 To 4
                        For j = 0 To 6
                            Dim RTEPMMEText As New C1.C1Preview.RenderText(pdocReport)
                            If j = 0 Then
                                RTEPMMEText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                            Else
                                RTEPMMEText.Style.Font = New Font("Arial", 10)
                            End If
                            If i = 0 Then
                                If j = 1 Or j = 2 Or j = 6 Then
                                    RTEPMMEText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                                Else
                                    RTEPMMEText.Style.Font = New Font("Arial", 10)
                                End If
                            End If
                            RTEPMMEText.Text = String.Format("", j, i)
                            RTEPMME.Cells(j, i).RenderObject = RTEPMMEText
                        Next j
                    Next i
                    RTEPMME.Cols(0).Width = New C1.C1Preview.Unit(2.5, UnitTypeEnum.Inch)
                    RTEPMME.Cols(1).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)
                    RTEPMME.Cols(2).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)
                    RTEPMME.Cols(3).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)
                    RTEPMME.Cols(4).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)
                    RTEPMME.Rows(1).Style.BackColor = Color.WhiteSmoke
                    RTEPMME.Rows(2).Style.BackColor = Color.WhiteSmoke
                    RTEPMME.Rows(6).Style.BackColor = Color.WhiteSmoke

                    RTEPMME.Cells(0, 1).Text = modSheep.RM.GetString("rpGrdME") & vbCrLf & modSheep.RM.GetString("rpGrdMcalDay")
                    RTEPMME.Cells(0, 2).Text = modSheep.RM.GetString("rpGrdMP") & vbCrLf & modSheep.RM.GetString("rpGrdGrDay")
                    RTEPMME.Cells(0, 3).Text = modSheep.RM.GetString("rpGrdCa") & vbCrLf & modSheep.RM.GetString("rpGrdGrDay")
                    RTEPMME.Cells(0, 4).Text = modSheep.RM.GetString("rpGrdP") & vbCrLf & modSheep.RM.GetString("rpGrdGrDay")

                    RTEPMME.Cells(1, 0).Text = modSheep.RM.GetString("rpGrdIntake")
                    RTEPMME.Cells(1, 1).Text = Format(modSheep.Sheep.MEI, "0.000")
                    RTEPMME.Cells(1, 2).Text = Format(modSheep.Sheep.MPI, "0")
                    RTEPMME.Cells(1, 3).Text = Ca_Total
                    RTEPMME.Cells(1, 4).Text = P_Total
                    RTEPMME.Cells(2, 0).Text = modSheep.RM.GetString("rpGrdTotalReq")
                    RTEPMME.Cells(2, 1).Text = Format(modSheep.Sheep.METotal, "0.000")
                    RTEPMME.Cells(2, 2).Text = Format(modSheep.Sheep.MPTotal, "0")
                    RTEPMME.Cells(2, 3).Text = Ca_Req
                    RTEPMME.Cells(2, 4).Text = P_Req

                    RTEPMME.Cells(3, 0).Text = "     " & modSheep.RM.GetString("rpGrdMaint")
                    RTEPMME.Cells(3, 1).Text = Format(modSheep.Sheep.MEm_WO_ColdStress, "0.000")
                    RTEPMME.Cells(3, 2).Text = Format(modSheep.Sheep.MPMaint, "0")
                    RTEPMME.Cells(3, 3).Text = Ca_Maint
                    RTEPMME.Cells(3, 4).Text = P_Maint

                    RTEPMME.Cells(4, 0).Text = "     " & modSheep.RM.GetString("rpGrdMaintCS")
                    RTEPMME.Cells(4, 1).Text = Format(modSheep.Sheep.MEMaint - modSheep.Sheep.MEm_WO_ColdStress, "0.000")
                    RTEPMME.Cells(4, 2).Text = "-"
                    RTEPMME.Cells(4, 3).Text = "-"
                    RTEPMME.Cells(4, 4).Text = "-"

                    ' The asterisk links the growth row to the footnote rendered straight after
                    ' the table.
                    RTEPMME.Cells(5, 0).Text = "     " & modSheep.RM.GetString("rpEPMMsg3") & " *"
                    ' Ca_Growth and P_Growth appear only in this table; the other branch never
                    ' shows them.
                    RTEPMME.Cells(5, 1).Text = Format(modSheep.Sheep.MEGrowth, "0.000")
                    RTEPMME.Cells(5, 2).Text = Format(modSheep.Sheep.MPGrowth, "0")
                    RTEPMME.Cells(5, 3).Text = Ca_Growth
                    RTEPMME.Cells(5, 4).Text = P_Growth

                    RTEPMME.Cells(6, 0).Text = modSheep.RM.GetString("rpGrdBalance")
                    RTEPMME.Cells(6, 1).Text = Format(modSheep.Sheep.MEBalance, "0.000")
                    RTEPMME.Cells(6, 2).Text = Format(modSheep.Sheep.MPBalance, "0")
                    RTEPMME.Cells(6, 3).Text = Ca_Balance
                    RTEPMME.Cells(6, 4).Text = P_Balance
                    RTEPMME.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand
                    RTEPMME.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                    RTEPMME.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)
                    For i = 0 To RTEPMME.Cols.Count - 1
                        For j = 0 To RTEPMME.Rows.Count - 1
                            RTEPMME.Cells(j, i).Style.Borders.All = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                            If i = 0 Then
                                RTEPMME.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left
                            Else
                                RTEPMME.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                            End If
                            RTEPMME.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center
                        Next j
                    Next i
                    RTEPMME.Rows(0).Height = New C1.C1Preview.Unit(0.5, UnitTypeEnum.Inch)
                    RTEPMME.Cells(1, 0).Style.Borders.Top = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                    RTEPMME.Cells(1, 1).Style.Borders.Top = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                    RTEPMME.Cells(1, 2).Style.Borders.Top = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                    RTEPMME.Cells(1, 3).Style.Borders.Top = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                    .RenderBlock(RTEPMME)
                    ProgressBar.Value = ProgressBar.Value + ProgressStep
                    ' The two growth messages are joined on one line after a line break, then four
                    ' blank lines separate the footnote from the next heading.
                    .RenderInlineText(vbCrLf & "* " & modSheep.RM.GetString("rpGrowthMsg1") & "  " & modSheep.RM.GetString("rpGrowthMsg2"))
                    .RenderInlineText(vbCrLf & vbCrLf & vbCrLf & vbCrLf)

                    RStitle.Style.Font = New Font("Arial", 12, FontStyle.Bold)
                    .RenderInlineText(modSheep.RM.GetString("rpEPMMsg1") & vbCrLf & vbCrLf, RStitle.Style)

                    ' A 5-row, 3-column table compares live weight gain with empty body gain. The
                    ' header row and the label column are bold (j = 0 or i = 0); rows 2 to 4 give
                    ' the fat, protein and water content of each gain.
                    Dim RTEPM As New C1.C1Preview.RenderTable(pdocReport)
                    For i = 0 To 2
                        For j = 0 To 4
                            Dim RTEPMText As New C1.C1Preview.RenderText(pdocReport)
                            If j = 0 Or i = 0 Then
                                RTEPMText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                            Else
                                RTEPMText.Style.Font = New Font("Arial", 10)
                            End If
                            RTEPMText.Text = String.Format("", j, i)
                            RTEPM.Cells(j, i).RenderObject = RTEPMText
                        Next j
                    Next i
                    ' Widths total 3 + 1.5 + 1.5 = 6 inches.
                    RTEPM.Cols(0).Width = New C1.C1Preview.Unit(3, UnitTypeEnum.Inch)
                    RTEPM.Cols(1).Width = New C1.C1Preview.Unit(1.5, UnitTypeEnum.Inch)
                    RTEPM.Cols(2).Width = New C1.C1Preview.Unit(1.5, UnitTypeEnum.Inch)

                    RTEPM.Cells(0, 1).Text = modSheep.RM.GetString("rpEPMMsg4")
                    RTEPM.Cells(0, 2).Text = modSheep.RM.GetString("rpEPMMsg5")

                    RTEPM.Cells(1, 0).Text = modSheep.RM.GetString("rpEPMMsg6")
                    ' Both gains print as whole grams per day with no unit conversion, whatever
                    ' modSheep.Metric says.
                    RTEPM.Cells(1, 1).Text = Format(modSheep.Sheep.LWG, "0") & " " & modSheep.RM.GetString("rpGrdGrDay")
                    RTEPM.Cells(1, 2).Text = Format(modSheep.Sheep.EBG, "0") & " " & modSheep.RM.GetString("rpGrdGrDay")

                    RTEPM.Cells(2, 0).Text = modSheep.RM.GetString("rpEPMMsg7")
                    ' Composition figures are rounded to whole numbers, and the rpGrKgLWG and
                    ' rpGrKgEBG suffixes are appended directly with no space.
                    RTEPM.Cells(2, 1).Text = Format(modSheep.Sheep.LWG_Fat, "0") & modSheep.RM.GetString("rpGrKgLWG")
                    RTEPM.Cells(2, 2).Text = Format(modSheep.Sheep.EBG_Fat, "0") & modSheep.RM.GetString("rpGrKgEBG")

                    RTEPM.Cells(3, 0).Text = modSheep.RM.GetString("rpEPMMsg8")
                    RTEPM.Cells(3, 1).Text = Format(modSheep.Sheep.LWG_Protein, "0") & modSheep.RM.GetString("rpGrKgLWG")
                    RTEPM.Cells(3, 2).Text = Format(modSheep.Sheep.EBG_Protein, "0") & modSheep.RM.GetString("rpGrKgEBG")

                    RTEPM.Cells(4, 0).Text = modSheep.RM.GetString("rpEPMMsg9")
                    RTEPM.Cells(4, 1).Text = Format(modSheep.Sheep.LWG_Water, "0") & modSheep.RM.GetString("rpGrKgLWG")
                    RTEPM.Cells(4, 2).Text = Format(modSheep.Sheep.EBG_Water, "0") & modSheep.RM.GetString("rpGrKgEBG")
                    RTEPM.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand 'Contract, Automatic, Expand
                    RTEPM.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                    RTEPM.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)

                    For i = 0 To RTEPM.Cols.Count - 1
                        For j = 0 To RTEPM.Rows.Count - 1
                            ' This table uses thinner 0.1-point borders than the requirement
                            ' table's 0.5-point lines.
                            RTEPM.Cells(j, i).Style.Borders.All = New LineDef(CType("0.1pt", C1.C1Preview.Unit), Color.DarkGray)
                            If i = 0 Then
                                RTEPM.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left
                            Else
                                RTEPM.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                            End If
                            RTEPM.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center
                        Next j
                    Next i

                    ProgressBar.Value = ProgressBar.Value + ProgressStep
                    .RenderBlock(RTEPM)


                    ProgressBar.Value = ProgressBar.Value + ProgressStep
                    .RenderInlineText(vbCrLf & vbCrLf & vbCrLf & vbCrLf)

                    RStitle.Style.Font = New Font("Arial", 12, FontStyle.Bold)
                    .RenderInlineText(modSheep.RM.GetString("rpEPMMsg2") & vbCrLf & vbCrLf, RStitle.Style)

                    ' RStitle's font is switched to regular 10-point before the two growth lines,
                    ' because the same style carried the 12-point bold heading just before.
                    RStitle.Style.Font = New Font("Arial", 10)
                    .RenderInlineText(MPGrowth & vbCrLf, RStitle.Style)
                    .RenderInlineText(NPGrowth, RStitle.Style)
                    ' On this branch the animal description starts at the top of a new page.
                    .NewPage()

                End If

                ProgressBar.Value = ProgressBar.Value + ProgressStep

                ' The animal description table has 2 rows by 3 columns. Row 0 holds the section
                ' title in column 0 only, and row 1 holds three blocks of text lines whose content
                ' depends on the animal type. The title cell's placeholder is replaced by RTtText0
                ' just below.
                Dim RTt As New C1.C1Preview.RenderTable(pdocReport)
                For i = 0 To 2
                    For j = 0 To 1
                        Dim RTText As New C1.C1Preview.RenderText(pdocReport)
                        If j = 0 Then
                            RTText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                        Else
                            RTText.Style.Font = New Font("Arial", 10)
                        End If
                        RTText.Text = String.Format("", j, i)
                        RTt.Cells(j, i).RenderObject = RTText
                    Next j
                Next i
                ' Widths total 2.5 + 3 + 2.4 = 7.9 inches; the diet table uses the same three
                ' widths.
                RTt.Cols(0).Width = New C1.C1Preview.Unit(2.5, UnitTypeEnum.Inch)
                RTt.Cols(1).Width = New C1.C1Preview.Unit(3, UnitTypeEnum.Inch)
                RTt.Cols(2).Width = New C1.C1Preview.Unit(2.4, UnitTypeEnum.Inch) 'CHANGE 3/08

                Dim RTtText0 As New C1.C1Preview.RenderText(pdocReport)
                RTtText0.Text = modSheep.RM.GetString("rpAnimalTitle")
                RTtText0.Style.Font = RSSectionTitle.Style.Font
                RTt.Cells(0, 0).RenderObject = RTtText0

                ' RTtText1 is the table cell itself, not a RenderText, so setting its Text and
                ' Style.Font writes straight into column 0 of row 1.
                Dim RTtText1 As C1.C1Preview.TableCell = RTt.Cells(1, 0)

                ' Column 0 always starts with type, age and the three weights. Exact type matches
                ' add wool lines: "Lactating Ewe" adds wool depth and wool production, while "Dry
                ' Ewe" adds wool depth only because its wool production moves to column 1.
                ' "Lactating Does", "Dry Does" and any other type stop at SRW.
                If modSheep.Sheep.AnimalType = "Lactating Ewe" Then
                    RTtText1.Text = AnimalTypeLine & vbCrLf & Age & vbCrLf & FBW & vbCrLf & SBW & vbCrLf & SRW & vbCrLf & WoolDepth & vbCrLf & WoolProduction
                ElseIf modSheep.Sheep.AnimalType = "Dry Ewe" Then
                    RTtText1.Text = AnimalTypeLine & vbCrLf & Age & vbCrLf & FBW & vbCrLf & SBW & vbCrLf & SRW & vbCrLf & WoolDepth 'remove the year
                ElseIf modSheep.Sheep.AnimalType = "Lactating Does" Then
                    RTtText1.Text = AnimalTypeLine & vbCrLf & Age & vbCrLf & FBW & vbCrLf & SBW & vbCrLf & SRW 'remove the wool depth and wool production
                ElseIf modSheep.Sheep.AnimalType = "Dry Does" Then
                    RTtText1.Text = AnimalTypeLine & vbCrLf & Age & vbCrLf & FBW & vbCrLf & SBW & vbCrLf & SRW 'remove the wool depth and the wool production
                Else
                    RTtText1.Text = AnimalTypeLine & vbCrLf & Age & vbCrLf & FBW & vbCrLf & SBW & vbCrLf & SRW
                End If
                ' This 10-point regular font is shared by the three text cells of the animal
                ' table.
                RStitle.Style.Font = New Font("Arial", 10)
                RTtText1.Style.Font = RStitle.Style.Font


                Dim RTtText2 As C1.C1Preview.TableCell = RTt.Cells(1, 1)
                ' Column 1 uses its own test order. A type containing "Lamb" gets wool and both
                ' temperatures, and one containing "Kid" gets only the temperatures. Lactating
                ' types get climate, travel and BCS, "Dry Ewe" starts with wool production, and
                ' "Dry Does" gets climate and horizontal travel. "Ram" and "Sheep Wether" get
                ' wool, temperatures and wind, and any other type gets temperatures and wind.
                If InStr(modSheep.Sheep.AnimalType, "Lamb", CompareMethod.Binary) > 0 Then
                    RTtText2.Text = WoolDepth & vbCrLf & WoolProduction & vbCrLf & Tc & vbCrLf & Tp  'CHANGE 3/08
                ElseIf InStr(modSheep.Sheep.AnimalType, "Kid", CompareMethod.Binary) > 0 Then
                    RTtText2.Text = Tc & vbCrLf & Tp
                ElseIf modSheep.Sheep.AnimalType = "Lactating Ewe" Or modSheep.Sheep.AnimalType = "Lactating Does" Then
                    RTtText2.Text = Tc & vbCrLf & Tp & vbCrLf & Wind & vbCrLf & Rainfall & vbCrLf & HDist & vbCrLf & VDist & vbCrLf & BCS
                ElseIf modSheep.Sheep.AnimalType = "Dry Ewe" Then
                    RTtText2.Text = WoolProduction & vbCrLf & Tc & vbCrLf & Tp & vbCrLf & Wind & vbCrLf & Rainfall & vbCrLf & HDist
                ElseIf modSheep.Sheep.AnimalType = "Dry Does" Then
                    RTtText2.Text = Tc & vbCrLf & Tp & vbCrLf & Wind & vbCrLf & Rainfall & vbCrLf & HDist
                ElseIf modSheep.Sheep.AnimalType = "Ram" Or modSheep.Sheep.AnimalType = "Sheep Wether" Then
                    RTtText2.Text = WoolDepth & vbCrLf & WoolProduction & vbCrLf & Tc & vbCrLf & Tp & vbCrLf & Wind  'CHANGE 3/08
                Else
                    RTtText2.Text = Tc & vbCrLf & Tp & vbCrLf & Wind
                End If
                RTtText2.Style.Font = RStitle.Style.Font

                Dim RTtText3 As C1.C1Preview.TableCell = RTt.Cells(1, 2)
                ' Column 2 completes each set. Young stock get wind, rainfall and both travel
                ' distances, and lactating types get pregnancy, lactation and milk lines. Dry
                ' females get vertical travel, BCS, days pregnant and birth weight, and all others
                ' get rainfall, travel and BCS. Traced type by type, each of the six climate and
                ' travel lines appears exactly once across columns 1 and 2.
                If InStr(modSheep.Sheep.AnimalType, "Lamb", CompareMethod.Binary) > 0 Or InStr(modSheep.Sheep.AnimalType, "Kid", CompareMethod.Binary) > 0 Then
                    RTtText3.Text = Wind & vbCrLf & Rainfall & vbCrLf & HDist & vbCrLf & VDist
                ElseIf modSheep.Sheep.AnimalType = "Lactating Ewe" Or modSheep.Sheep.AnimalType = "Lactating Does" Then
                    RTtText3.Text = DaysPreg & vbCrLf & DaysLact & vbCrLf & Wc & vbCrLf & Yn & vbCrLf & PQ & vbCrLf & PP
                ElseIf modSheep.Sheep.AnimalType = "Dry Ewe" Or modSheep.Sheep.AnimalType = "Dry Does" Then
                    RTtText3.Text = VDist & vbCrLf & BCS & vbCrLf & DaysPreg & vbCrLf & Wc
                Else
                    RTtText3.Text = Rainfall & vbCrLf & HDist & vbCrLf & VDist & vbCrLf & BCS   'CHANGE 3/08
                End If
                RTtText3.Style.Font = RStitle.Style.Font

                ' White 0.1-point borders on a white page leave these section tables with no
                ' visible grid, unlike the grey-bordered data tables.
                For i = 0 To RTt.Cols.Count - 1
                    For j = 0 To RTt.Rows.Count - 1
                        RTt.Cells(j, i).Style.Borders.All = New LineDef(CType("0.1pt", C1.C1Preview.Unit), Color.White)
                    Next j
                Next i
                .RenderBlock(RTt)
                ProgressBar.Value = ProgressBar.Value + ProgressStep

                ' Both outcomes add the same two blank lines, so the spacing after the animal
                ' table does not depend on type.
                If (InStr(modSheep.Sheep.AnimalType, "Lamb", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Kid", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Ram", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Billy", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Wether", CompareMethod.Binary) = 0) Then
                    .RenderInlineText(vbCrLf & vbCrLf)
                Else
                    .RenderInlineText(vbCrLf & vbCrLf)
                End If


                ' The diet section uses the same 2-by-3 layout as the animal table, but its three
                ' columns do not depend on animal type.
                Dim RTD As New C1.C1Preview.RenderTable(pdocReport)
                For i = 0 To 2
                    For j = 0 To 1
                        Dim RTDText As New C1.C1Preview.RenderText(pdocReport)
                        RTDText.Style.Font = New Font("Arial", 10)
                        RTDText.Text = String.Format("", j, i)
                        RTD.Cells(j, i).RenderObject = RTDText
                    Next j
                Next i
                RTD.Cols(0).Width = New C1.C1Preview.Unit(2.5, UnitTypeEnum.Inch) 'CHANGE 3/08
                RTD.Cols(1).Width = New C1.C1Preview.Unit(3, UnitTypeEnum.Inch)
                RTD.Cols(2).Width = New C1.C1Preview.Unit(2.4, UnitTypeEnum.Inch)
                Dim RTDText0 As New C1.C1Preview.RenderText(pdocReport)
                RTDText0.Text = modSheep.RM.GetString("rpDietTitle")
                RTDText0.Style.Font = RSSectionTitle.Style.Font
                RTD.Cells(0, 0).RenderObject = RTDText0

                Dim RTDText1 As C1.C1Preview.TableCell = RTD.Cells(1, 0)
                ' Intake lines come first in column 0, fibre and carbohydrate intakes in column 1,
                ' and dietary concentrations in column 2.
                RTDText1.Text = DMI & vbCrLf & PredDMI & vbCrLf & LevelOfDMI & vbCrLf & LevelOfNDF & vbCrLf & Forage
                RStitle.Style.Font = New Font("Arial", 10)
                RTDText1.Style.Font = RStitle.Style.Font

                Dim RTDText2 As C1.C1Preview.TableCell = RTD.Cells(1, 1)
                RTDText2.Text = eNDFReq & vbCrLf & eNDFI & vbCrLf & B2 & vbCrLf & NDFI & vbCrLf & Starch
                RTDText2.Style.Font = RStitle.Style.Font

                Dim RTDText3 As C1.C1Preview.TableCell = RTD.Cells(1, 2)
                RTDText3.Text = CPConc & vbCrLf & NDFConc & vbCrLf & DietaryNSC & vbCrLf & AshConc & vbCrLf & FatConc
                RTDText3.Style.Font = RStitle.Style.Font
                For i = 0 To RTD.Cols.Count - 1
                    For j = 0 To RTD.Rows.Count - 1
                        RTD.Cells(j, i).Style.Borders.All = New LineDef(CType("0.1pt", C1.C1Preview.Unit), Color.White)
                    Next j
                Next i
                .RenderBlock(RTD)
                ProgressBar.Value = ProgressBar.Value + ProgressStep
                If (InStr(modSheep.Sheep.AnimalType, "Lamb", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Kid", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Ram", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Billy", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Wether", CompareMethod.Binary) = 0) Then
                    .RenderInlineText(vbCrLf & vbCrLf)
                Else
                    .RenderInlineText(vbCrLf & vbCrLf)
                End If

                ' The rumen and body-reserves sections share one table. The rumen title and lines
                ' sit in column 0, the reserves title sits over column 1, and column 2 continues
                ' the reserves lines without a title of its own. Widths total 8.2 inches.
                Dim RTR As New C1.C1Preview.RenderTable(pdocReport)
                For i = 0 To 2
                    For j = 0 To 1
                        Dim RTRText As New C1.C1Preview.RenderText(pdocReport)
                        RTRText.Style.Font = New Font("Arial", 10)
                        RTRText.Text = String.Format("", j, i)
                        RTR.Cells(j, i).RenderObject = RTRText
                    Next j
                Next i
                RTR.Cols(0).Width = New C1.C1Preview.Unit(2.5, UnitTypeEnum.Inch)
                RTR.Cols(1).Width = New C1.C1Preview.Unit(3, UnitTypeEnum.Inch)
                RTR.Cols(2).Width = New C1.C1Preview.Unit(2.7, UnitTypeEnum.Inch)

                Dim RTRText0 As New C1.C1Preview.RenderText(pdocReport)
                RTRText0.Text = modSheep.RM.GetString("rpRumenTitle")
                RTRText0.Style.Font = RSSectionTitle.Style.Font
                RTR.Cells(0, 0).RenderObject = RTRText0

                Dim RTRText1 As C1.C1Preview.TableCell = RTR.Cells(1, 0)
                RTRText1.Text = RumenpH & vbCrLf & RumenNBal & vbCrLf & PeptideBal
                RStitle.Style.Font = New Font("Arial", 10)
                RTRText1.Style.Font = RStitle.Style.Font

                Dim RTRText00 As New C1.C1Preview.RenderText(pdocReport)
                RTRText00.Text = modSheep.RM.GetString("rpReservesTitle")
                RTRText00.Style.Font = RSSectionTitle.Style.Font
                RTR.Cells(0, 1).RenderObject = RTRText00

                Dim RTRText2 As C1.C1Preview.TableCell = RTR.Cells(1, 1) 'CHANGE 3/08
                ' Lactating types list milk from reserves and protein loss first, which pushes BCS
                ' change and live weight change into column 2. All other types fit their three
                ' reserve lines into column 1 and leave column 2 empty.
                If (modSheep.Sheep.AnimalType = "Lactating Ewe" Or modSheep.Sheep.AnimalType = "Lactating Does") Then
                    RTRText2.Text = MilkFromReservesLoss & vbCrLf & MilkNPFromProteinLoss & vbCrLf & DaysFor1BCS
                Else
                    RTRText2.Text = DaysFor1BCS & vbCrLf & BCSChange & vbCrLf & LWG
                End If

                RStitle.Style.Font = New Font("Arial", 10)
                RTRText2.Style.Font = RStitle.Style.Font

                Dim RTRText3 As C1.C1Preview.TableCell = RTR.Cells(1, 2)
                If (modSheep.Sheep.AnimalType = "Lactating Ewe" Or modSheep.Sheep.AnimalType = "Lactating Does") Then
                    RTRText3.Text = BCSChange & vbCrLf & LWG
                Else
                    RTRText3.Text = ""
                End If
                RTRText3.Style.Font = RStitle.Style.Font
                For i = 0 To RTR.Cols.Count - 1
                    For j = 0 To RTR.Rows.Count - 1
                        RTR.Cells(j, i).Style.Borders.All = New LineDef(CType("0.1pt", C1.C1Preview.Unit), Color.White)
                    Next j
                Next i
                .RenderBlock(RTR)
                .RenderInlineText(vbCrLf & vbCrLf)
                ProgressBar.Value = ProgressBar.Value + ProgressStep

                ' The energy and protein sections share one table with the same pattern: energy in
                ' column 0, and protein under the title in column 1 continuing into column 2.
                ' Widths total 7.5 inches.
                Dim RTE As New C1.C1Preview.RenderTable(pdocReport)
                For i = 0 To 2
                    For j = 0 To 1
                        Dim RTEText As New C1.C1Preview.RenderText(pdocReport)
                        RTEText.Style.Font = New Font("Arial", 10)
                        RTEText.Text = String.Format("", j, i)
                        RTE.Cells(j, i).RenderObject = RTEText
                    Next j
                Next i
                RTE.Cols(0).Width = New C1.C1Preview.Unit(2.5, UnitTypeEnum.Inch)
                RTE.Cols(1).Width = New C1.C1Preview.Unit(2.3, UnitTypeEnum.Inch)
                RTE.Cols(2).Width = New C1.C1Preview.Unit(2.7, UnitTypeEnum.Inch)
                Dim RTEText0 As New C1.C1Preview.RenderText(pdocReport)
                RTEText0.Text = modSheep.RM.GetString("rpEnergyTitle")
                RTEText0.Style.Font = RSSectionTitle.Style.Font
                RTE.Cells(0, 0).RenderObject = RTEText0

                Dim RTEText1 As C1.C1Preview.TableCell = RTE.Cells(1, 0)
                ' All four energy lines were built before StartDoc, so unit conversion has already
                ' been applied to DietME and DietNEl.
                RTEText1.Text = MEIoverMEMaint & vbCrLf & MEI & vbCrLf & DietME & vbCrLf & DietNEl
                RStitle.Style.Font = New Font("Arial", 10)
                RTEText1.Style.Font = RStitle.Style.Font

                Dim RTEText00 As New C1.C1Preview.RenderText(pdocReport)
                RTEText00.Text = modSheep.RM.GetString("rpProteinTitle")
                RTEText00.Style.Font = RSSectionTitle.Style.Font
                RTE.Cells(0, 1).RenderObject = RTEText00

                Dim RTEText2 As C1.C1Preview.TableCell = RTE.Cells(1, 1)
                RTEText2.Text = CPI & vbCrLf & MPI & vbCrLf & BactMP & vbCrLf & FeedMP 'CHANGE 3/08
                RStitle.Style.Font = New Font("Arial", 10)
                RTEText2.Style.Font = RStitle.Style.Font

                Dim RTEText3 As C1.C1Preview.TableCell = RTE.Cells(1, 2)
                ' Column 2 carries the protein concentrations and urea cost under the protein
                ' title in column 1, which has no title of its own.
                RTEText3.Text = DIPConc & vbCrLf & SolPConc & vbCrLf & MPConc & vbCrLf & UreaCost
                RTEText3.Style.Font = RStitle.Style.Font

                For i = 0 To RTE.Cols.Count - 1
                    For j = 0 To RTE.Rows.Count - 1
                        RTE.Cells(j, i).Style.Borders.All = New LineDef(CType("0.1pt", C1.C1Preview.Unit), Color.White)
                    Next j
                Next i
                .RenderBlock(RTE)
                ProgressBar.Value = ProgressBar.Value + ProgressStep

                ' Young stock get four blank lines before the next table and other types get two.
                If (InStr(modSheep.Sheep.AnimalType, "Lamb", CompareMethod.Binary) > 0) Or (InStr(modSheep.Sheep.AnimalType, "Kid", CompareMethod.Binary) > 0) Then
                    .RenderInlineText(vbCrLf & vbCrLf & vbCrLf & vbCrLf)
                Else
                    .RenderInlineText(vbCrLf & vbCrLf) '3/08
                End If

                ' Passage rate and digestibility share a 4-column table: passage rates in column
                ' 0, and digestibilities spread over columns 1 to 3 under the single digestibility
                ' title in column 1. Widths total 2 + 2 + 1.9 + 1.9 = 7.8 inches.
                Dim RTP As New C1.C1Preview.RenderTable(pdocReport)
                For i = 0 To 3
                    For j = 0 To 1
                        Dim RTPText As New C1.C1Preview.RenderText(pdocReport)
                        RTPText.Style.Font = New Font("Arial", 10)
                        RTPText.Text = String.Format("", j, i)
                        RTP.Cells(j, i).RenderObject = RTPText
                    Next j
                Next i
                RTP.Cols(0).Width = New C1.C1Preview.Unit(2, UnitTypeEnum.Inch)
                RTP.Cols(1).Width = New C1.C1Preview.Unit(2, UnitTypeEnum.Inch)
                RTP.Cols(2).Width = New C1.C1Preview.Unit(1.9, UnitTypeEnum.Inch)
                RTP.Cols(3).Width = New C1.C1Preview.Unit(1.9, UnitTypeEnum.Inch)
                Dim RTPText0 As New C1.C1Preview.RenderText(pdocReport)
                RTPText0.Text = modSheep.RM.GetString("rpPassageRateTitle")
                RTPText0.Style.Font = RSSectionTitle.Style.Font
                RTP.Cells(0, 0).RenderObject = RTPText0

                Dim RTPText1 As C1.C1Preview.TableCell = RTP.Cells(1, 0)
                ' The two trailing line breaks add empty lines below the three passage rates.
                RTPText1.Text = KpForage & vbCrLf & KpConc & vbCrLf & KpLiquid & vbCrLf & vbCrLf
                RStitle.Style.Font = New Font("Arial", 10)
                RTPText1.Style.Font = RStitle.Style.Font

                Dim RTPText00 As New C1.C1Preview.RenderText(pdocReport)
                RTPText00.Text = modSheep.RM.GetString("rpDigestibilityTitle")
                RTPText00.Style.Font = RSSectionTitle.Style.Font
                RTP.Cells(0, 1).RenderObject = RTPText00

                Dim RTPText2 As C1.C1Preview.TableCell = RTP.Cells(1, 1)
                ' Digestibility lines were formatted with "Percent", so each value shows as a
                ' percentage with two decimals.
                RTPText2.Text = TotalDM & vbCrLf & TotalOM & vbCrLf & NDF & vbCrLf & NDFt
                RStitle.Style.Font = New Font("Arial", 10)
                RTPText2.Style.Font = RStitle.Style.Font

                Dim RTPText3 As C1.C1Preview.TableCell = RTP.Cells(1, 2)
                RTPText3.Text = AppCP & vbCrLf & CP & vbCrLf & Fat & vbCrLf & Ash
                RTPText3.Style.Font = RStitle.Style.Font

                Dim RTPText4 As C1.C1Preview.TableCell = RTP.Cells(1, 3)
                RTPText4.Text = NDS & vbCrLf & TrueNDS & vbCrLf & TrueNDS_OM 'CHANGE 3/08
                RTPText4.Style.Font = RStitle.Style.Font

                For i = 0 To RTP.Cols.Count - 1
                    For j = 0 To RTP.Rows.Count - 1
                        RTP.Cells(j, i).Style.Borders.All = New LineDef(CType("0.1pt", C1.C1Preview.Unit), Color.White)
                    Next j
                Next i
                .RenderBlock(RTP)
                ProgressBar.Value = ProgressBar.Value + ProgressStep
                ' Both outcomes start a new page, so the fecal output section always begins at the
                ' top of a page.
                If (InStr(modSheep.Sheep.AnimalType, "Lamb", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Kid", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Ram", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Billy", CompareMethod.Binary) = 0) And (InStr(modSheep.Sheep.AnimalType, "Wether", CompareMethod.Binary) = 0) Then
                    .NewPage()
                Else
                    .NewPage()
                End If

                RStitle.Style.Font = New Font("Arial", 12, FontStyle.Bold)
                ' The heading is rendered inline before the table, using RStitle reset to 12-point
                ' bold.
                .RenderInlineText(modSheep.RM.GetString("rpFecalOutputTitle") & vbCrLf & vbCrLf, RStitle.Style)

                ' The fecal output table has 5 rows (header, undigested feed, metabolic residues,
                ' the rpFO_MicroRes row, total) by 7 columns (label, OM, CP, CHO, fat, ash,
                ' total). The header row and label column are bold, and widths total 3 + 6 × 0.7 =
                ' 7.2 inches.
                Dim RTFO As New C1.C1Preview.RenderTable(pdocReport)
                For i = 0 To 6
                    For j = 0 To 4
                        Dim RTFOText As New C1.C1Preview.RenderText(pdocReport)
                        If j = 0 Or i = 0 Then
                            RTFOText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                        Else
                            RTFOText.Style.Font = New Font("Arial", 10)
                        End If
                        RTFOText.Text = String.Format("", j, i)
                        RTFO.Cells(j, i).RenderObject = RTFOText
                    Next j
                Next i
                RTFO.Cols(0).Width = New C1.C1Preview.Unit(3, UnitTypeEnum.Inch)
                RTFO.Cols(1).Width = New C1.C1Preview.Unit(0.7, UnitTypeEnum.Inch)
                RTFO.Cols(2).Width = New C1.C1Preview.Unit(0.7, UnitTypeEnum.Inch)
                RTFO.Cols(3).Width = New C1.C1Preview.Unit(0.7, UnitTypeEnum.Inch)
                RTFO.Cols(4).Width = New C1.C1Preview.Unit(0.7, UnitTypeEnum.Inch)
                RTFO.Cols(5).Width = New C1.C1Preview.Unit(0.7, UnitTypeEnum.Inch)
                RTFO.Cols(6).Width = New C1.C1Preview.Unit(0.7, UnitTypeEnum.Inch)

                RTFO.Cells(0, 0).Text = ""
                RTFO.Cells(1, 0).Text = modSheep.RM.GetString("rpFO_UndigFeed")
                ' This label is a literal rather than a GetString key, so it prints the same text
                ' whatever resources are loaded; the same literal appears in the carbohydrate
                ' table.
                RTFO.Cells(2, 0).Text = "Metabolic Residues (g/day)"
                RTFO.Cells(3, 0).Text = modSheep.RM.GetString("rpFO_MicroRes")
                RTFO.Cells(4, 0).Text = modSheep.RM.GetString("rpFO_TotalCol")

                RTFO.Cells(0, 1).Text = modSheep.RM.GetString("rpFO_OM")
                RTFO.Cells(1, 1).Text = UndigOM
                ' Every metabolic residue cell in this table shows "--", so that row carries no
                ' numbers.
                RTFO.Cells(2, 1).Text = "--"
                ' Row 3 is filled from the Endo strings formatted earlier.
                RTFO.Cells(3, 1).Text = EndoOM
                RTFO.Cells(4, 1).Text = TotalFecalOM

                RTFO.Cells(0, 2).Text = modSheep.RM.GetString("rpFO_CP")
                RTFO.Cells(1, 2).Text = UndigCP
                RTFO.Cells(2, 2).Text = "--"
                RTFO.Cells(3, 2).Text = EndoCP
                RTFO.Cells(4, 2).Text = TotalFecalCP

                RTFO.Cells(0, 3).Text = modSheep.RM.GetString("rpFO_CHO")
                RTFO.Cells(1, 3).Text = UndigCHO
                RTFO.Cells(2, 3).Text = "--"
                RTFO.Cells(3, 3).Text = EndoCHO
                RTFO.Cells(4, 3).Text = TotalFecalCHO

                RTFO.Cells(0, 4).Text = modSheep.RM.GetString("rpFO_Fat")
                RTFO.Cells(1, 4).Text = UndigFat
                RTFO.Cells(2, 4).Text = "--"
                RTFO.Cells(3, 4).Text = EndoFat
                RTFO.Cells(4, 4).Text = TotalFecalFat

                RTFO.Cells(0, 5).Text = modSheep.RM.GetString("rpFO_Ash")
                RTFO.Cells(1, 5).Text = UndigAsh
                RTFO.Cells(2, 5).Text = "--"
                RTFO.Cells(3, 5).Text = EndoAsh
                RTFO.Cells(4, 5).Text = TotalFecalAsh

                RTFO.Cells(0, 6).Text = modSheep.RM.GetString("rpFO_TotalRow")
                RTFO.Cells(1, 6).Text = UndigTotal
                RTFO.Cells(2, 6).Text = "--"
                RTFO.Cells(3, 6).Text = EndoTotal
                RTFO.Cells(4, 6).Text = TotalFecalOutput

                RTFO.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand 'Contract, Automatic, Expand
                'dont want a huge padding when rowsizingmode is set to contract, but we dont want it too small when the header is the only line in it.
                RTFO.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                RTFO.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)


                'In the .value loop below, two different properties can be included in the Inner For loop.
                'one is handling the format of the cells, the other is handling the border details.
                'Although not seen in this example, it would be better to have independant Loops for each need.
                '------------------------Full loop accessing both functions--------------------------------

                For i = 0 To RTFO.Cols.Count - 1
                    For j = 0 To RTFO.Rows.Count - 1

                        'gridlines.all is the preferred method of fully defining some of the lines of the table
                        'You can do this by row, col et al
                        RTFO.Cells(j, i).Style.Borders.All = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                        If i = 0 Then
                            RTFO.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left
                        Else
                            RTFO.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                        End If
                        RTFO.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center

                    Next j
                Next i

                .RenderBlock(RTFO)

                ProgressBar.Value = ProgressBar.Value + ProgressStep
                ' As after the energy table, young stock get four blank lines and other types get
                ' two.
                If (InStr(modSheep.Sheep.AnimalType, "Lamb", CompareMethod.Binary) > 0) Or (InStr(modSheep.Sheep.AnimalType, "Kid", CompareMethod.Binary) > 0) Then
                    .RenderInlineText(vbCrLf & vbCrLf & vbCrLf & vbCrLf)
                Else
                    .RenderInlineText(vbCrLf & vbCrLf) 'CHANGE 3/08
                End If

                '---------------------------------PAGE CHO MAIN HEADER & TABLE---------------------------------
                RStitle.Style.Font = New Font("Arial", 12, FontStyle.Bold)
                .RenderInlineText(modSheep.RM.GetString("rpFOCHOTitle") & vbCrLf & vbCrLf, RStitle.Style)

                ' The carbohydrate breakdown of fecal output has 5 rows by 5 columns (label, B1,
                ' B2, C, total). Widths total 3 + 4 × 0.7 = 5.8 inches.
                Dim RTFOCHO As New C1.C1Preview.RenderTable(pdocReport)
                For i = 0 To 4
                    For j = 0 To 4
                        Dim RTFOCHOText As New C1.C1Preview.RenderText(pdocReport)
                        If j = 0 Or i = 0 Then
                            RTFOCHOText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                        Else
                            RTFOCHOText.Style.Font = New Font("Arial", 10)
                        End If
                        RTFOCHOText.Text = String.Format("", j, i)
                        RTFOCHO.Cells(j, i).RenderObject = RTFOCHOText
                    Next j
                Next i
                RTFOCHO.Cols(0).Width = New C1.C1Preview.Unit(3, UnitTypeEnum.Inch)
                RTFOCHO.Cols(1).Width = New C1.C1Preview.Unit(0.7, UnitTypeEnum.Inch)
                RTFOCHO.Cols(2).Width = New C1.C1Preview.Unit(0.7, UnitTypeEnum.Inch)
                RTFOCHO.Cols(3).Width = New C1.C1Preview.Unit(0.7, UnitTypeEnum.Inch)
                RTFOCHO.Cols(4).Width = New C1.C1Preview.Unit(0.7, UnitTypeEnum.Inch)

                RTFOCHO.Cells(0, 0).Text = ""
                RTFOCHO.Cells(1, 0).Text = modSheep.RM.GetString("rpFOCHO_UndigFeed")
                RTFOCHO.Cells(2, 0).Text = "Metabolic Residues (g/day)" 'CHANGE 3/08
                RTFOCHO.Cells(3, 0).Text = modSheep.RM.GetString("rpFOCHO_MicroRes")
                RTFOCHO.Cells(4, 0).Text = modSheep.RM.GetString("rpFOCHO_TotalCol")

                RTFOCHO.Cells(0, 1).Text = modSheep.RM.GetString("rpFOCHO_B1")
                RTFOCHO.Cells(1, 1).Text = UndigCB1
                RTFOCHO.Cells(2, 1).Text = "--"
                RTFOCHO.Cells(3, 1).Text = EndoCHOB1
                ' Totals are summed from the raw values and then rounded, not built from the
                ' rounded strings. Example: UndigCB1 1.24 and EndoCHOB1 2.34 print as 1.2 and 2.3,
                ' but their total prints as 3.6 (from 3.58), not 3.5.
                RTFOCHO.Cells(4, 1).Text = Format(modSheep.Sheep.UndigCB1 + modSheep.Sheep.EndoCHOB1, "0.0")

                RTFOCHO.Cells(0, 2).Text = modSheep.RM.GetString("rpFOCHO_B2")
                RTFOCHO.Cells(1, 2).Text = UndigCB2
                RTFOCHO.Cells(2, 2).Text = "--"
                RTFOCHO.Cells(3, 2).Text = EndoCHOB2
                RTFOCHO.Cells(4, 2).Text = Format(modSheep.Sheep.UndigCB2 + modSheep.Sheep.EndoCHOB2, "0.0")

                RTFOCHO.Cells(0, 3).Text = modSheep.RM.GetString("rpFOCHO_C")
                RTFOCHO.Cells(1, 3).Text = UndigCC
                RTFOCHO.Cells(2, 3).Text = "--"
                RTFOCHO.Cells(3, 3).Text = EndoCHOC
                RTFOCHO.Cells(4, 3).Text = Format(modSheep.Sheep.UndigCC + modSheep.Sheep.EndoCHOC, "0.0")

                RTFOCHO.Cells(0, 4).Text = modSheep.RM.GetString("rpFOCHO_TotalRow")
                RTFOCHO.Cells(1, 4).Text = UndigCHO
                RTFOCHO.Cells(2, 4).Text = "--"
                ' This endogenous total is the sum of the three endogenous fractions, computed
                ' here rather than read from EndoCHO.
                RTFOCHO.Cells(3, 4).Text = Format(modSheep.Sheep.EndoCHOB1 + modSheep.Sheep.EndoCHOB2 + modSheep.Sheep.EndoCHOC, "0.0")
                ' The grand total adds UndigCHO, not the three undigested fractions, to the three
                ' endogenous fractions.
                RTFOCHO.Cells(4, 4).Text = Format(modSheep.Sheep.UndigCHO + modSheep.Sheep.EndoCHOB1 + modSheep.Sheep.EndoCHOB2 + modSheep.Sheep.EndoCHOC, "0.0")
                RTFOCHO.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand 'Contract, Automatic, Expand
                'dont want a huge padding when rowsizingmode is set to contract, but we dont want it too small when the header is the only line in it.
                RTFOCHO.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                RTFOCHO.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)

                'In the .value loop below, two different properties can be included in the Inner For loop.
                'one is handling the format of the cells, the other is handling the border details.
                'Although not seen in this example, it would be better to have independant Loops for each need.
                '------------------------Full loop accessing both functions--------------------------------

                For i = 0 To RTFOCHO.Cols.Count - 1
                    For j = 0 To RTFOCHO.Rows.Count - 1

                        'gridlines.all is the preferred method of fully defining some of the lines of the table
                        'You can do this by row, col et al
                        RTFOCHO.Cells(j, i).Style.Borders.All = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                        If i = 0 Then
                            RTFOCHO.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left
                        Else
                            RTFOCHO.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                        End If
                        RTFOCHO.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center

                    Next j
                Next i

                .RenderBlock(RTFOCHO)

                ProgressBar.Value = ProgressBar.Value + ProgressStep
                ' With more than nine feeds, the ration summary starts on a new page. Otherwise it
                ' follows after blank lines: four for young stock and two for others.
                If modSheep.Sheep.Ration.Count > 9 Then 'CHANGE 3/08
                    .NewPage()
                Else
                    If (InStr(modSheep.Sheep.AnimalType, "Lamb", CompareMethod.Binary) > 0) Or (InStr(modSheep.Sheep.AnimalType, "Kid", CompareMethod.Binary) > 0) Then
                        .RenderInlineText(vbCrLf & vbCrLf & vbCrLf & vbCrLf)
                    Else
                        .RenderInlineText(vbCrLf & vbCrLf) 'CHANGE 3/08
                    End If
                End If
                '---------------------------------PAGE RATION SUMMARY---------------------------------
                RStitle.Style.Font = New Font("Arial", 12, FontStyle.Bold)
                .RenderInlineText(modSheep.RM.GetString("rpRationSumTitle") & vbCrLf & vbCrLf, RStitle.Style)

                ' The ration summary has Ration.Count + 2 rows (header, one per feed, and a
                ' total), so three feeds give rows 0 to 4. Only row 0 is bold, and widths total 3
                ' + 1.25 + 1.25 + 1 + 1 = 7.5 inches.
                Dim RTRS As New C1.C1Preview.RenderTable(pdocReport)
                For i = 0 To 4
                    ' j runs to Ration.Count + 1, so exactly the rows later filled by FeedRow and
                    ' FeedRow + 1 exist when the border loop reads Rows.Count.
                    For j = 0 To Sheep.Ration.Count + 2 - 1
                        Dim RTRSText As New C1.C1Preview.RenderText(pdocReport)
                        If j = 0 Then
                            RTRSText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                        Else
                            RTRSText.Style.Font = New Font("Arial", 10)
                        End If
                        RTRSText.Text = String.Format("", j, i)
                        RTRS.Cells(j, i).RenderObject = RTRSText
                    Next j
                Next i
                RTRS.Cols(0).Width = New C1.C1Preview.Unit(3, UnitTypeEnum.Inch)
                RTRS.Cols(1).Width = New C1.C1Preview.Unit(1.25, UnitTypeEnum.Inch)
                RTRS.Cols(2).Width = New C1.C1Preview.Unit(1.25, UnitTypeEnum.Inch)
                RTRS.Cols(3).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)
                RTRS.Cols(4).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)

                RTRS.Cells(0, 0).Text = modSheep.RM.GetString("fdFeedName")
                RTRS.Cells(0, 1).Text = modSheep.RM.GetString("rpRS_DMFed")
                RTRS.Cells(0, 2).Text = modSheep.RM.GetString("rpRS_AsFed")
                RTRS.Cells(0, 3).Text = modSheep.RM.GetString("ratTotal")
                RTRS.Cells(0, 4).Text = modSheep.RM.GetString("rpRS_Cost")

                ' Running values for the two passes over Sheep.Ration. FeedRow serves as the table
                ' row index and, minus one, as the index into Sheep.QtyFed.
                Dim RationFeed As New clsFeed
                Dim FeedRow As Integer
                Dim FeedDM As Single
                Dim FeedAsFed As Single
                Dim PctOfDMFed As Single
                Dim FeedCost As Single
                Dim TotalDMFed As Single
                Dim TotalAsFed As Single
                Dim TotalFeedCost As Single

                FeedRow = 0
                FeedDM = 0.0
                FeedAsFed = 0.0
                PctOfDMFed = 0.0
                FeedCost = 0.0
                TotalDMFed = 0.0
                TotalAsFed = 0.0
                TotalFeedCost = 0.0

                ' The first pass only sums dry matter fed, because each feed's share in the second
                ' pass divides by this total.
                For Each RationFeed In Sheep.Ration
                    FeedRow = FeedRow + 1
                    ' Sheep.QtyFed is read by position in step with the Ration enumeration, so it
                    ' must hold at least one entry per feed, in the same order as Ration.
                    FeedDM = Sheep.QtyFed.Item(FeedRow - 1)
                    TotalDMFed = TotalDMFed + FeedDM
                Next

                ' FeedRow goes back to 0 so the second pass again pairs each feed with its QtyFed
                ' position. Feed rows start at row 1, leaving row 0 for the headers.
                FeedRow = 0
                For Each RationFeed In Sheep.Ration
                    FeedRow = FeedRow + 1
                    RTRS.Cells(FeedRow, 0).Text = RationFeed.FeedName

                    FeedDM = Sheep.QtyFed.Item(FeedRow - 1)
                    RTRS.Cells(FeedRow, 1).Text = Format(FeedDM, "0.000")
                    ' The as-fed amount is dry matter divided by the dry matter fraction. For
                    ' example, 1.2 of dry matter from a feed with DM 90 gives 1.2 / 0.9 = 1.333.
                    FeedAsFed = FeedDM / (RationFeed.DM / 100.0!)
                    TotalAsFed = TotalAsFed + FeedAsFed
                    RTRS.Cells(FeedRow, 2).Text = Format(FeedAsFed, "0.000")
                    ' This is the share of total dry matter as a fraction, printed by "Percent".
                    ' With 1.2 out of a 2.0 total it is 0.6, shown as 60.00%.
                    PctOfDMFed = FeedDM / TotalDMFed
                    RTRS.Cells(FeedRow, 3).Text = Format(PctOfDMFed, "Percent")
                    ' Cost is applied per 1000 units of as-fed amount. A Cost of 250 with 1.333 as
                    ' fed gives 250 × 1.333 / 1000 = 0.333, printed with the current culture's
                    ' currency format. The running total is reused in the first feed composition
                    ' block.
                    FeedCost = RationFeed.Cost * FeedAsFed / 1000.0!
                    TotalFeedCost = TotalFeedCost + FeedCost
                    RTRS.Cells(FeedRow, 4).Text = Format(FeedCost, "Currency")
                Next

                ' After the loop, FeedRow equals the number of feeds, so FeedRow + 1 is the row just
                ' after the last feed. The table was sized for exactly one header row, one row per
                ' feed and this total row.
                RTRS.Cells(FeedRow + 1, 0).Text = modSheep.RM.GetString("rpRS_Total")
                ' The total row shows the two sums computed above, and its share is the constant
                ' 1, printed as 100.00%.
                RTRS.Cells(FeedRow + 1, 1).Text = Format(TotalDMFed, "0.000")
                RTRS.Cells(FeedRow + 1, 2).Text = Format(TotalAsFed, "0.000")
                RTRS.Cells(FeedRow + 1, 3).Text = Format(1, "Percent")
                RTRS.Cells(FeedRow + 1, 4).Text = Format(TotalFeedCost, "Currency")

                RTRS.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand 'Contract, Automatic, Expand
                'dont want a huge padding when rowsizingmode is set to contract, but we dont want it too small when the header is the only line in it.
                RTRS.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                RTRS.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)

                'In the .value loop below, two different properties can be included in the Inner For loop.
                'one is handling the format of the cells, the other is handling the border details.
                'Although not seen in this example, it would be better to have independant Loops for each need.
                '------------------------Full loop accessing both functions--------------------------------

                For i = 0 To RTRS.Cols.Count - 1
                    For j = 0 To RTRS.Rows.Count - 1

                        'gridlines.all is the preferred method of fully defining some of the lines of the table
                        'You can do this by row, col et al
                        RTRS.Cells(j, i).Style.Borders.All = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                        If i = 0 Then
                            RTRS.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left
                        Else
                            RTRS.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                        End If
                        RTRS.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center

                    Next j
                Next i

                .RenderBlock(RTRS)

                ProgressBar.Value = ProgressBar.Value + ProgressStep
                ' Feed composition always starts on a fresh page after the ration summary.
                .NewPage()


                '---------------------------------PAGE RATION COMPOSITION---------------------------------
                '1)PAGE FEED COMPOSITION TITLE & HEADER
                RStitle.Style.Font = New Font("Arial", 12, FontStyle.Bold)
                .RenderInlineText(modSheep.RM.GetString("rpFeedsCompTitle") & vbCrLf & vbCrLf, RStitle.Style)

                ' The first feed composition block has one row per feed plus a header and a total,
                ' and 6 columns (name, category, IFN, cost, forage, DM). Widths total 2.8 + 1.4 +
                ' 1 + 3 × 0.76 = 7.48 inches.
                Dim RTFC As New C1.C1Preview.RenderTable(pdocReport)
                For i = 0 To 5
                    For j = 0 To Sheep.Ration.Count + 2 - 1
                        Dim RTFCText As New C1.C1Preview.RenderText(pdocReport)
                        If j = 0 Then
                            RTFCText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                        Else
                            RTFCText.Style.Font = New Font("Arial", 10)
                        End If
                        RTFCText.Text = String.Format("", j, i)
                        RTFC.Cells(j, i).RenderObject = RTFCText
                    Next j
                Next i
                RTFC.Cols(0).Width = New C1.C1Preview.Unit(2.8, UnitTypeEnum.Inch)
                RTFC.Cols(1).Width = New C1.C1Preview.Unit(1.4, UnitTypeEnum.Inch)
                RTFC.Cols(2).Width = New C1.C1Preview.Unit(1, UnitTypeEnum.Inch)
                For i = 3 To 5
                    RTFC.Cols(i).Width = New C1.C1Preview.Unit(0.76, UnitTypeEnum.Inch)
                Next

                RTFC.Cells(0, 0).Text = modSheep.RM.GetString("fdFeedName")
                RTFC.Cells(0, 1).Text = modSheep.RM.GetString("fdCategory")
                RTFC.Cells(0, 2).Text = modSheep.RM.GetString("fdIFN")
                RTFC.Cells(0, 3).Text = modSheep.RM.GetString("fdCost2")
                RTFC.Cells(0, 4).Text = modSheep.RM.GetString("fdForage2")
                RTFC.Cells(0, 5).Text = modSheep.RM.GetString("fdDM2")

                ' FeedRow restarts at zero so that each composition block lists the feeds from row
                ' 1 in the same Ration order as the summary.
                FeedRow = 0
                Dim CatDesc As String
                CatDesc = ""
                For Each RationFeed In Sheep.Ration
                    FeedRow = FeedRow + 1
                    RTFC.Cells(FeedRow, 0).Text = RationFeed.FeedName
                    'use this select statement to identify the feed category
                    Select Case RationFeed.Category
                        Case "By-Product Feed"
                            CatDesc = modSheep.RM.GetString("fdByProduct")
                        Case "Commercial Feed"
                            CatDesc = modSheep.RM.GetString("fdCommercial")
                        Case "Energy Concentrate"
                            CatDesc = modSheep.RM.GetString("fdEnergyConc")
                        Case "Protein Concentrate"
                            CatDesc = modSheep.RM.GetString("fdProteinConc")
                        Case "Grain Type Forage"
                            CatDesc = modSheep.RM.GetString("fdGrainForage")
                        Case "Grass Forage"
                            CatDesc = modSheep.RM.GetString("fdGrassForage")
                        Case "Legume Forage"
                            CatDesc = modSheep.RM.GetString("fdLegumeForage")
                        Case "Mineral"
                            CatDesc = modSheep.RM.GetString("fdMineral")
                        Case Else
                            CatDesc = ""
                    End Select
                    RTFC.Cells(FeedRow, 1).Text = CatDesc
                    ' IntRefNum is printed as stored, with no formatting.
                    RTFC.Cells(FeedRow, 2).Text = RationFeed.IntRefNum
                    RTFC.Cells(FeedRow, 3).Text = Format(RationFeed.Cost, "0.00")
                    RTFC.Cells(FeedRow, 4).Text = Format(RationFeed.Forage, "0.00")
                    RTFC.Cells(FeedRow, 5).Text = Format(RationFeed.DM, "0.00")
                Next
                ' After the loop FeedRow points at the last feed, so the increment moves it to the
                ' total row. This block fills only the name and cost cells, and the cost is
                ' TotalFeedCost from the ration summary, so the summary has to be built first.
                FeedRow = FeedRow + 1
                RTFC.Cells(FeedRow, 0).Text = modSheep.RM.GetString("ratTotal") '1st entry of total line
                RTFC.Cells(FeedRow, 3).Text = Format(TotalFeedCost, "0.00")

                RTFC.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand 'Contract, Automatic, Expand
                'dont want a huge padding when rowsizingmode is set to contract, but we dont want it too small when the header is the only line in it.
                RTFC.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                RTFC.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)

                'In the .value loop below, two different properties can be included in the Inner For loop.
                'one is handling the format of the cells, the other is handling the border details.
                'Although not seen in this example, it would be better to have independant Loops for each need.
                '------------------------Full loop accessing both functions--------------------------------

                For i = 0 To RTFC.Cols.Count - 1
                    For j = 0 To RTFC.Rows.Count - 1

                        'gridlines.all is the preferred method of fully defining some of the lines of the table
                        'You can do this by row, col et al
                        RTFC.Cells(j, i).Style.Borders.All = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                        If i = 0 Then
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left
                        Else
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                        End If
                        RTFC.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center

                    Next j
                Next i

                .RenderBlock(RTFC)

                ProgressBar.Value = ProgressBar.Value + ProgressStep
                .RenderInlineText(vbCrLf & vbCrLf)
                'PAGE 2 OF FEED COMPOSITION

                RTFC = New C1.C1Preview.RenderTable(pdocReport)

                ' RTFC now holds a new, empty table. The previous one was already handed to
                ' RenderBlock, so reusing the variable does not change what was rendered. Each
                ' composition block repeats the build, fill and border steps on its own table.
                RTFC.Cols.Clear()

                ' This block has 7 columns (name, NDF, lignin, CP, starch, fat, ash), and its
                ' widths total 2.8 + 6 × 0.78 = 7.48 inches, matching the first block.
                For i = 0 To 6
                    For j = 0 To Sheep.Ration.Count + 2 - 1
                        Dim RTFCText As New C1.C1Preview.RenderText(pdocReport)
                        If j = 0 Then
                            RTFCText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                        Else
                            RTFCText.Style.Font = New Font("Arial", 10)
                        End If
                        RTFCText.Text = String.Format("", j, i)
                        RTFC.Cells(j, i).RenderObject = RTFCText
                    Next j
                Next i
                RTFC.Cols(0).Width = New C1.C1Preview.Unit(2.8, UnitTypeEnum.Inch)
                For i = 1 To 6
                    RTFC.Cols(i).Width = New C1.C1Preview.Unit(0.78, UnitTypeEnum.Inch)
                Next

                RTFC.Cells(0, 0).Text = modSheep.RM.GetString("fdFeedName")
                RTFC.Cells(0, 1).Text = modSheep.RM.GetString("fdNDF2")
                RTFC.Cells(0, 2).Text = modSheep.RM.GetString("fdLignin2")
                RTFC.Cells(0, 3).Text = modSheep.RM.GetString("fdCP2")
                RTFC.Cells(0, 4).Text = modSheep.RM.GetString("fdStarch2")
                RTFC.Cells(0, 5).Text = modSheep.RM.GetString("fdFat2")
                RTFC.Cells(0, 6).Text = modSheep.RM.GetString("fdAsh2")

                FeedRow = 0
                For Each RationFeed In Sheep.Ration
                    FeedRow = FeedRow + 1
                    RTFC.Cells(FeedRow, 0).Text = RationFeed.FeedName
                    RTFC.Cells(FeedRow, 1).Text = Format(RationFeed.NDF, "0.00")
                    RTFC.Cells(FeedRow, 2).Text = Format(RationFeed.Lignin, "0.00")
                    RTFC.Cells(FeedRow, 3).Text = Format(RationFeed.CP, "0.00")
                    RTFC.Cells(FeedRow, 4).Text = Format(RationFeed.Starch, "0.00")
                    RTFC.Cells(FeedRow, 5).Text = Format(RationFeed.Fat, "0.00")
                    RTFC.Cells(FeedRow, 6).Text = Format(RationFeed.Ash, "0.00")
                Next
                FeedRow = FeedRow + 1
                RTFC.Cells(FeedRow, 0).Text = modSheep.RM.GetString("ratTotal") '1st entry of total line
                ' Total row values come from the diet concentrations held on modSheep.Sheep, not
                ' from summing the per-feed rows above.
                RTFC.Cells(FeedRow, 1).Text = Format(modSheep.Sheep.NDFConc, "0.00")
                RTFC.Cells(FeedRow, 2).Text = Format(modSheep.Sheep.LigninNDFConc, "0.00")
                RTFC.Cells(FeedRow, 3).Text = Format(modSheep.Sheep.CPConc, "0.00")
                RTFC.Cells(FeedRow, 4).Text = Format(modSheep.Sheep.StarchConc, "0.00")
                RTFC.Cells(FeedRow, 5).Text = Format(modSheep.Sheep.FatConc, "0.00")
                RTFC.Cells(FeedRow, 6).Text = Format(modSheep.Sheep.AshConc, "0.00")

                RTFC.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand 'Contract, Automatic, Expand
                'dont want a huge padding when rowsizingmode is set to contract, but we dont want it too small when the header is the only line in it.
                RTFC.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                RTFC.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)

                'In the .value loop below, two different properties can be included in the Inner For loop.
                'one is handling the format of the cells, the other is handling the border details.
                'Although not seen in this example, it would be better to have independant Loops for each need.
                '------------------------Full loop accessing both functions--------------------------------

                For i = 0 To RTFC.Cols.Count - 1
                    For j = 0 To RTFC.Rows.Count - 1

                        'gridlines.all is the preferred method of fully defining some of the lines of the table
                        'You can do this by row, col et al
                        RTFC.Cells(j, i).Style.Borders.All = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                        If i = 0 Then
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left
                        Else
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                        End If
                        RTFC.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center

                    Next j
                Next i

                .RenderBlock(RTFC)
                ProgressBar.Value = ProgressBar.Value + ProgressStep

                'PAGE 3 OF FEED COMPOSITION

                .RenderInlineText(vbCrLf & vbCrLf)

                ' A fresh table again, for the third block: eNDF, soluble protein, NPN, NDFIP,
                ' ADFIP and CHO_A per feed.
                RTFC = New C1.C1Preview.RenderTable(pdocReport)

                RTFC.Cols.Clear()

                For i = 0 To 6
                    For j = 0 To Sheep.Ration.Count + 2 - 1
                        Dim RTFCText As New C1.C1Preview.RenderText(pdocReport)
                        If j = 0 Then
                            RTFCText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                        Else
                            RTFCText.Style.Font = New Font("Arial", 10)
                        End If
                        RTFCText.Text = String.Format("", j, i)
                        RTFC.Cells(j, i).RenderObject = RTFCText
                    Next j
                Next i
                RTFC.Cols(0).Width = New C1.C1Preview.Unit(2.8, UnitTypeEnum.Inch)
                For i = 1 To 6
                    RTFC.Cols(i).Width = New C1.C1Preview.Unit(0.78, UnitTypeEnum.Inch)
                Next

                RTFC.Cells(0, 0).Text = modSheep.RM.GetString("fdFeedName")
                RTFC.Cells(0, 1).Text = modSheep.RM.GetString("fdeNDF2")
                RTFC.Cells(0, 2).Text = modSheep.RM.GetString("fdSolP2")
                RTFC.Cells(0, 3).Text = modSheep.RM.GetString("fdNPN2")
                RTFC.Cells(0, 4).Text = modSheep.RM.GetString("fdNDFIP2")
                RTFC.Cells(0, 5).Text = modSheep.RM.GetString("fdADFIP2")
                RTFC.Cells(0, 6).Text = modSheep.RM.GetString("fdCA2")

                FeedRow = 0
                For Each RationFeed In Sheep.Ration
                    FeedRow = FeedRow + 1
                    RTFC.Cells(FeedRow, 0).Text = RationFeed.FeedName
                    RTFC.Cells(FeedRow, 1).Text = Format(RationFeed.eNDF, "0.00")
                    RTFC.Cells(FeedRow, 2).Text = Format(RationFeed.SolP, "0.00")
                    RTFC.Cells(FeedRow, 3).Text = Format(RationFeed.NPN, "0.00")
                    RTFC.Cells(FeedRow, 4).Text = Format(RationFeed.NDFIP, "0.00")
                    RTFC.Cells(FeedRow, 5).Text = Format(RationFeed.ADFIP, "0.00")
                    RTFC.Cells(FeedRow, 6).Text = Format(RationFeed.CHO_A, "0.00")
                Next
                FeedRow = FeedRow + 1
                RTFC.Cells(FeedRow, 0).Text = modSheep.RM.GetString("ratTotal") '1st entry of total line
                ' These totals are again diet concentrations from modSheep.Sheep, one for each
                ' column of the block.
                RTFC.Cells(FeedRow, 1).Text = Format(modSheep.Sheep.eNDFConc, "0.00")
                RTFC.Cells(FeedRow, 2).Text = Format(modSheep.Sheep.SolPConc, "0.00")
                RTFC.Cells(FeedRow, 3).Text = Format(modSheep.Sheep.NPNConc, "0.00")
                RTFC.Cells(FeedRow, 4).Text = Format(modSheep.Sheep.NDFIPConc, "0.00")
                RTFC.Cells(FeedRow, 5).Text = Format(modSheep.Sheep.ADFIPConc, "0.00")
                RTFC.Cells(FeedRow, 6).Text = Format(modSheep.Sheep.CHO_AConc, "0.00")

                RTFC.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand 'Contract, Automatic, Expand
                'dont want a huge padding when rowsizingmode is set to contract, but we dont want it too small when the header is the only line in it.
                RTFC.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                RTFC.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)

                'In the .value loop below, two different properties can be included in the Inner For loop.
                'one is handling the format of the cells, the other is handling the border details.
                'Although not seen in this example, it would be better to have independant Loops for each need.
                '------------------------Full loop accessing both functions--------------------------------

                For i = 0 To RTFC.Cols.Count - 1
                    For j = 0 To RTFC.Rows.Count - 1

                        'gridlines.all is the preferred method of fully defining some of the lines of the table
                        'You can do this by row, col et al
                        RTFC.Cells(j, i).Style.Borders.All = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                        If i = 0 Then
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left
                        Else
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                        End If
                        RTFC.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center

                    Next j
                Next i

                .RenderBlock(RTFC)
                ProgressBar.Value = ProgressBar.Value + ProgressStep

                .RenderInlineText(vbCrLf & vbCrLf)
                ' Two blank lines and then a new page, so the second half of the feed composition
                ' starts with its own repeated title.
                .NewPage()

                'PAGE 4 OF FEED COMPOSITION
                RStitle.Style.Font = New Font("Arial", 12, FontStyle.Bold)
                .RenderInlineText(modSheep.RM.GetString("rpFeedsCompTitle") & vbCrLf & vbCrLf, RStitle.Style)

                ' The fourth block lists carbohydrate B1 and B2 and protein A, B1, B2 and B3
                ' fractions per feed, with the same 7-column layout and 7.48-inch width.
                RTFC = New C1.C1Preview.RenderTable(pdocReport)
                'This for loop creates columns and rows then assigns headers that also act as a template for the Rows.
                For i = 0 To 6
                    For j = 0 To Sheep.Ration.Count + 2 - 1
                        Dim RTFCText As New C1.C1Preview.RenderText(pdocReport)
                        If j = 0 Then
                            RTFCText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                        Else
                            RTFCText.Style.Font = New Font("Arial", 10)
                        End If
                        RTFCText.Text = String.Format("", j, i)
                        RTFC.Cells(j, i).RenderObject = RTFCText
                    Next j
                Next i
                RTFC.Cols(0).Width = New C1.C1Preview.Unit(2.8, UnitTypeEnum.Inch)
                For i = 1 To 6
                    RTFC.Cols(i).Width = New C1.C1Preview.Unit(0.78, UnitTypeEnum.Inch)
                Next

                RTFC.Cells(0, 0).Text = modSheep.RM.GetString("fdFeedName")
                RTFC.Cells(0, 1).Text = modSheep.RM.GetString("fdCB12")
                RTFC.Cells(0, 2).Text = modSheep.RM.GetString("fdCB22")
                RTFC.Cells(0, 3).Text = modSheep.RM.GetString("fdPA2")
                RTFC.Cells(0, 4).Text = modSheep.RM.GetString("fdPB12")
                RTFC.Cells(0, 5).Text = modSheep.RM.GetString("fdPB22")
                RTFC.Cells(0, 6).Text = modSheep.RM.GetString("fdPB32")

                FeedRow = 0
                For Each RationFeed In Sheep.Ration
                    FeedRow = FeedRow + 1
                    RTFC.Cells(FeedRow, 0).Text = RationFeed.FeedName
                    RTFC.Cells(FeedRow, 1).Text = Format(RationFeed.CHO_B1, "0.00")
                    RTFC.Cells(FeedRow, 2).Text = Format(RationFeed.CHO_B2, "0.00")
                    RTFC.Cells(FeedRow, 3).Text = Format(RationFeed.Protein_A, "0.00")
                    RTFC.Cells(FeedRow, 4).Text = Format(RationFeed.Protein_B1, "0.00")
                    RTFC.Cells(FeedRow, 5).Text = Format(RationFeed.Protein_B2, "0.00")
                    RTFC.Cells(FeedRow, 6).Text = Format(RationFeed.Protein_B3, "0.00")
                Next
                FeedRow = FeedRow + 1
                RTFC.Cells(FeedRow, 0).Text = modSheep.RM.GetString("ratTotal") '1st entry of total line
                ' The total row shows the diet-level fraction concentrations from modSheep.Sheep.
                RTFC.Cells(FeedRow, 1).Text = Format(modSheep.Sheep.CHO_B1Conc, "0.00")
                RTFC.Cells(FeedRow, 2).Text = Format(modSheep.Sheep.CHO_B2Conc, "0.00")
                RTFC.Cells(FeedRow, 3).Text = Format(modSheep.Sheep.P_AConc, "0.00")
                RTFC.Cells(FeedRow, 4).Text = Format(modSheep.Sheep.P_B1Conc, "0.00")
                RTFC.Cells(FeedRow, 5).Text = Format(modSheep.Sheep.P_B2Conc, "0.00")
                RTFC.Cells(FeedRow, 6).Text = Format(modSheep.Sheep.P_B3Conc, "0.00")

                RTFC.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand 'Contract, Automatic, Expand
                'dont want a huge padding when rowsizingmode is set to contract, but we dont want it too small when the header is the only line in it.
                RTFC.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                RTFC.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)

                'In the .value loop below, two different properties can be included in the Inner For loop.
                'one is handling the format of the cells, the other is handling the border details.
                'Although not seen in this example, it would be better to have independant Loops for each need.
                '------------------------Full loop accessing both functions--------------------------------

                For i = 0 To RTFC.Cols.Count - 1
                    For j = 0 To RTFC.Rows.Count - 1

                        'gridlines.all is the preferred method of fully defining some of the lines of the table
                        'You can do this by row, col et al
                        RTFC.Cells(j, i).Style.Borders.All = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                        If i = 0 Then
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left
                        Else
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                        End If
                        RTFC.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center

                    Next j
                Next i

                .RenderBlock(RTFC)
                ProgressBar.Value = ProgressBar.Value + ProgressStep

                .RenderInlineText(vbCrLf & vbCrLf)

                ' The fifth block lists the intestinal-digestion values for the A and B fractions.
                RTFC = New C1.C1Preview.RenderTable(pdocReport)

                RTFC.Cols.Clear()

                For i = 0 To 6
                    For j = 0 To Sheep.Ration.Count + 2 - 1
                        Dim RTFCText As New C1.C1Preview.RenderText(pdocReport)
                        If j = 0 Then
                            RTFCText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                        Else
                            RTFCText.Style.Font = New Font("Arial", 10)
                        End If
                        RTFCText.Text = String.Format("", j, i)
                        RTFC.Cells(j, i).RenderObject = RTFCText
                    Next j
                Next i
                RTFC.Cols(0).Width = New C1.C1Preview.Unit(2.8, UnitTypeEnum.Inch)
                RTFC.Cols(1).Width = New C1.C1Preview.Unit(0.78, UnitTypeEnum.Inch)
                ' These uneven widths total 2.8 + 0.78 + 3 × 0.87 + 0.6 + 0.78 = 7.57 inches,
                ' slightly wider than the 7.48 of the other blocks.
                RTFC.Cols(2).Width = New C1.C1Preview.Unit(0.87, UnitTypeEnum.Inch)
                RTFC.Cols(3).Width = New C1.C1Preview.Unit(0.87, UnitTypeEnum.Inch)
                RTFC.Cols(4).Width = New C1.C1Preview.Unit(0.87, UnitTypeEnum.Inch)
                RTFC.Cols(5).Width = New C1.C1Preview.Unit(0.6, UnitTypeEnum.Inch)
                RTFC.Cols(6).Width = New C1.C1Preview.Unit(0.78, UnitTypeEnum.Inch)

                RTFC.Cells(0, 0).Text = modSheep.RM.GetString("fdFeedName")
                RTFC.Cells(0, 1).Text = modSheep.RM.GetString("fdCA_ID2")
                RTFC.Cells(0, 2).Text = modSheep.RM.GetString("fdCB1_ID2")
                RTFC.Cells(0, 3).Text = modSheep.RM.GetString("fdCB2_ID2")
                RTFC.Cells(0, 4).Text = modSheep.RM.GetString("fdPA_ID2")
                RTFC.Cells(0, 5).Text = modSheep.RM.GetString("fdPB1_ID2")
                RTFC.Cells(0, 6).Text = modSheep.RM.GetString("fdPB2_ID2")

                FeedRow = 0
                For Each RationFeed In Sheep.Ration
                    FeedRow = FeedRow + 1
                    RTFC.Cells(FeedRow, 0).Text = RationFeed.FeedName
                    RTFC.Cells(FeedRow, 1).Text = Format(RationFeed.ID_CHO_A, "0.00")
                    RTFC.Cells(FeedRow, 2).Text = Format(RationFeed.ID_CHO_B1, "0.00")
                    RTFC.Cells(FeedRow, 3).Text = Format(RationFeed.ID_CHO_B2, "0.00")
                    RTFC.Cells(FeedRow, 4).Text = Format(RationFeed.ID_Protein_A, "0.00")
                    RTFC.Cells(FeedRow, 5).Text = Format(RationFeed.ID_Protein_B1, "0.00")
                    RTFC.Cells(FeedRow, 6).Text = Format(RationFeed.ID_Protein_B2, "0.00")
                Next
                FeedRow = FeedRow + 1
                RTFC.Cells(FeedRow, 0).Text = modSheep.RM.GetString("ratTotal") '1st entry of total line
                ' The total row uses the DIG concentrations of the whole diet.
                RTFC.Cells(FeedRow, 1).Text = Format(modSheep.Sheep.DIGCAConc, "0.00")
                RTFC.Cells(FeedRow, 2).Text = Format(modSheep.Sheep.DIGCB1Conc, "0.00")
                RTFC.Cells(FeedRow, 3).Text = Format(modSheep.Sheep.DIGCB2Conc, "0.00")
                RTFC.Cells(FeedRow, 4).Text = Format(modSheep.Sheep.DIGPAConc, "0.00")
                RTFC.Cells(FeedRow, 5).Text = Format(modSheep.Sheep.DIGPB1Conc, "0.00")
                RTFC.Cells(FeedRow, 6).Text = Format(modSheep.Sheep.DIGPB2Conc, "0.00")

                RTFC.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand 'Contract, Automatic, Expand
                'dont want a huge padding when rowsizingmode is set to contract, but we dont want it too small when the header is the only line in it.
                RTFC.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                RTFC.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)

                For i = 0 To RTFC.Cols.Count - 1
                    For j = 0 To RTFC.Rows.Count - 1

                        'gridlines.all is the preferred method of fully defining some of the lines of the table
                        'You can do this by row, col et al
                        RTFC.Cells(j, i).Style.Borders.All = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                        If i = 0 Then
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left
                        Else
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                        End If
                        RTFC.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center

                    Next j
                Next i

                .RenderBlock(RTFC)
                ProgressBar.Value = ProgressBar.Value + ProgressStep

                .RenderInlineText(vbCrLf & vbCrLf)

                ' The last block has 6 columns (name, PB3, fat and ash digestion values, calcium,
                ' phosphorus).
                RTFC = New C1.C1Preview.RenderTable(pdocReport)

                For i = 0 To 5
                    For j = 0 To Sheep.Ration.Count + 2 - 1
                        Dim RTFCText As New C1.C1Preview.RenderText(pdocReport)
                        If j = 0 Then
                            RTFCText.Style.Font = New Font("Arial", 10, FontStyle.Bold)
                        Else
                            RTFCText.Style.Font = New Font("Arial", 10)
                        End If
                        RTFCText.Text = String.Format("", j, i)
                        RTFC.Cells(j, i).RenderObject = RTFCText
                    Next j
                Next i
                RTFC.Cols(0).Width = New C1.C1Preview.Unit(2.8, UnitTypeEnum.Inch)
                ' Five columns of 0.936 give 4.68 inches, the same as six columns of 0.78, so with
                ' the 2.8-inch name column this block is also 7.48 inches wide.
                For i = 1 To 5
                    RTFC.Cols(i).Width = New C1.C1Preview.Unit(0.936, UnitTypeEnum.Inch)
                Next

                RTFC.Cells(0, 0).Text = modSheep.RM.GetString("fdFeedName")
                RTFC.Cells(0, 1).Text = modSheep.RM.GetString("fdPB3_ID2")
                RTFC.Cells(0, 2).Text = modSheep.RM.GetString("fdFat_ID2")
                RTFC.Cells(0, 3).Text = modSheep.RM.GetString("fdAsh_ID2")
                RTFC.Cells(0, 4).Text = modSheep.RM.GetString("fdCalcium2")
                RTFC.Cells(0, 5).Text = modSheep.RM.GetString("fdPhosphorus2")

                FeedRow = 0
                For Each RationFeed In Sheep.Ration
                    FeedRow = FeedRow + 1
                    RTFC.Cells(FeedRow, 0).Text = RationFeed.FeedName
                    RTFC.Cells(FeedRow, 1).Text = Format(RationFeed.ID_Protein_B3, "0.00")
                    RTFC.Cells(FeedRow, 2).Text = Format(RationFeed.ID_Fat, "0.00")
                    RTFC.Cells(FeedRow, 3).Text = Format(RationFeed.ID_Ash, "0.00")
                    RTFC.Cells(FeedRow, 4).Text = Format(RationFeed.Ca, "0.00")
                    RTFC.Cells(FeedRow, 5).Text = Format(RationFeed.P, "0.00")
                Next
                FeedRow = FeedRow + 1
                RTFC.Cells(FeedRow, 0).Text = modSheep.RM.GetString("ratTotal") '1st entry of total line
                ' The total row combines diet digestion concentrations for PB3, fat and ash with
                ' dietary Ca and P concentrations.
                RTFC.Cells(FeedRow, 1).Text = Format(modSheep.Sheep.DIGPB3Conc, "0.00")
                RTFC.Cells(FeedRow, 2).Text = Format(modSheep.Sheep.DIGFatConc, "0.00")
                RTFC.Cells(FeedRow, 3).Text = Format(modSheep.Sheep.DIGAshConc, "0.00")
                RTFC.Cells(FeedRow, 4).Text = Format(modSheep.Sheep.Ca_Conc, "0.00")
                RTFC.Cells(FeedRow, 5).Text = Format(modSheep.Sheep.P_Conc, "0.00")

                RTFC.RowSizingMode = C1.C1Preview.TableSizingModeEnum.Expand
                'dont want a huge padding when rowsizingmode is set to contract, but we dont want it too small when the header is the only line in it.
                RTFC.CellStyle.Padding.Bottom = CType("1mm", C1.C1Preview.Unit)
                RTFC.CellStyle.Padding.Top = CType("1mm", C1.C1Preview.Unit)
                'In the .value loop below, two different properties can be included in the Inner For loop.
                'one is handling the format of the cells, the other is handling the border details.
                'Although not seen in this example, it would be better to have independant Loops for each need.
                '------------------------Full loop accessing both functions--------------------------------

                For i = 0 To RTFC.Cols.Count - 1
                    For j = 0 To RTFC.Rows.Count - 1

                        'gridlines.all is the preferred method of fully defining some of the lines of the table
                        'You can do this by row, col et al
                        RTFC.Cells(j, i).Style.Borders.All = New LineDef(CType("0.5pt", C1.C1Preview.Unit), Color.DarkGray)
                        If i = 0 Then
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Left
                        Else
                            RTFC.Cells(j, i).Style.TextAlignHorz = AlignHorzEnum.Center
                        End If
                        RTFC.Cells(j, i).Style.TextAlignVert = AlignVertEnum.Center

                    Next j
                Next i

                .RenderBlock(RTFC)
                ProgressBar.Value = ProgressBar.Value + ProgressStep

            Else
                ' The no-ration message is printed alone, in 18-point bold, as the only body
                ' content.
                RStitle.Style.Font = New Font("Arial", 18, FontStyle.Bold)
                .RenderInlineText(modSheep.RM.GetString("rpRS_NoRation"), RStitle.Style)
            End If
            ' EndDoc closes the document built since StartDoc; no Render call may follow it.
            .EndDoc()
        End With

        ' The bar jumps to 100 whatever step count was reached, which is at most 84 on any path
        ' above.
        ProgressBar.Value = 100
        ' The preview's file toolbar and status bar are shown only after the document has been
        ' fully generated.
        ppvReport.ToolBars.File.Visible = True
        ppvReport.StatusBarVisible = True

    End Sub

End Class
