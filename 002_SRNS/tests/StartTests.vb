''' <summary>The start's own steps, the Inputs tab, simulation files and the computation.</summary>
Public Class StartTests
    Inherits SrnsTest

    <Fact>
    Public Sub FirstStartCreatesTheDefaultEweAndTheMainFormShowsIt()
        Dim Settings = Path.Combine(SrnsFiles, "SheepDefaultData.dat"), Ewe = Path.Combine(SrnsFiles, "Default Lactating Ewe.shp")
        ' With neither file present, LoadDefaultData has to create both.
        File.Delete(Settings) : File.Delete(Ewe)
        Sheep = Nothing
        LoadDefaultData()

        Assert.True(File.Exists(Ewe))
        Assert.Equal("Lactating Ewe", File.ReadLines(Ewe).First())
        ' The settings file's third line names the last simulation, here the new default ewe.
        Assert.Equal("Default Lactating Ewe.shp", File.ReadAllLines(Settings)(2))
        Assert.Equal("Lactating Ewe", Sheep.AnimalType)

        SetRegionalData(LanguageSetting)
        OpenMain()
        Assert.Equal("Lactating Ewe", Frm.cboAnimalType.Text)
        ' The default ewe's inputs are shown with their units: 2.0 yr, 50.0 kg, 1.500 kg/d of milk
        ' and 20.0 °C.
        Assert.Equal("2.0 yr", Frm.txtAge.Text)
        Assert.Equal("50.0 kg", Frm.txtBW.Text)
        ' The body condition text is padded, so it is trimmed before comparing.
        Assert.Equal("3.0", Frm.txtBCS.Text.Trim())
        Assert.Equal("1.500 kg/d", Frm.txtYn.Text)
        Assert.Equal("6.5 %", Frm.txtPQ.Text)
        Assert.Equal("20.0 °C", Frm.txtTc.Text)
        Assert.True(Frm.txtYn.Visible)
        Assert.Empty(Frm.lstFeeds.Items)
        ' With no feeds in the ration, the ration grid is hidden.
        Assert.False(Frm.grdRation.Visible)
    End Sub

    <Fact>
    Public Sub InputsShownAreRetrievedAsTheSameAnimalWithALambsAgeInMonths()
        Dim Lamb As New clsSheep("Female Lamb") With {.SBW = 32, .SRWat25 = 55, .Wool = 1.8, .AmbientTemperature = 12, .Wind = 5, .HDist = 2.5, .BCS = 2.5, .FOM_Mode = clsSheep.FOM_Mode_Enum.FOM_IDM}
        Sheep = Lamb
        OpenMain()
        Assert.Equal("Female Lamb", Frm.cboAnimalType.Text)
        ' The lamb's age, 0.4 yr, is shown in months: 0.4 × 12 = 4.8 mo. A lamb has no body
        ' condition box.
        Assert.Equal("4.8 mo", Frm.txtAge.Text)
        Assert.False(Frm.txtBCS.Visible)

        ' A different animal is put in Sheep, so RetrieveInputs must write every value back from
        ' the form.
        Sheep = New clsSheep("Lactating Ewe")
        Frm.RetrieveInputs()
        Assert.Equal("Female Lamb", Sheep.AnimalType)
        ' 4.8 mo is read back as 4.8 / 12 = 0.4 yr.
        Assert.Equal(0.4, Sheep.Age, 4)
        Assert.Equal(32, Sheep.SBW, 3)
        Assert.Equal(55, Sheep.SRWat25, 3)
        Assert.Equal(1.8, Sheep.Wool, 3)
        Assert.Equal(12, Sheep.AmbientTemperature, 3)
        Assert.Equal(5, Sheep.Wind)
        Assert.Equal(2.5, Sheep.HDist, 3)
        Assert.Equal(clsSheep.FOM_Mode_Enum.FOM_IDM, Sheep.FOM_Mode)
    End Sub

    <Fact>
    Public Sub SavedSimulationWithTwoFeedsLoadsBackTheSame()
        EweWithRation()
        Sheep.Age = 3.5 : Sheep.MilkYield = 2.25 : Sheep.DaysPreg = 40
        Dim F = Path.Combine(SimDir, "Two Feeds.shp")
        SaveSimulation(F)
        Sheep = New clsSheep("Ram")
        ' Loading over a ram shows that every value comes from the file.
        LoadSimulation(F)

        Assert.Equal("Lactating Ewe", Sheep.AnimalType)
        Assert.Equal(3.5, Sheep.Age, 4)
        Assert.Equal(2.25, Sheep.MilkYield, 4)
        Assert.Equal(40, Sheep.DaysPreg)
        Assert.Equal(2, Sheep.FeedCount)
        Dim Hay As clsFeed = Sheep.Ration(0), Grain As clsFeed = Sheep.Ration(1)
        Assert.Equal({"Grass Hay", "Grass Forage", "9-99-999"}, {Hay.FeedName, Hay.Category, Hay.IntRefNum})
        ' Values the Feed helper fixes rather than takes as arguments, such as Protein_B3 at 0.15,
        ' come back too.
        Assert.Equal({88.0!, 10.5!, 63.0!, 0.42!, 0.24!, 0.15!}, {Hay.DM, Hay.CP, Hay.NDF, Hay.Ca, Hay.P, Hay.Protein_B3})
        Assert.Equal({"Barley Grain", "Energy Concentrate"}, {Grain.FeedName, Grain.Category})
        Assert.Equal({90.0!, 12.0!, 0.05!, 0.35!}, {Grain.DM, Grain.CP, Grain.Ca, Grain.P})
        Assert.Equal({0.8!, 0.4!}, Sheep.QtyFed.Cast(Of Single)())
    End Sub

    <Fact>
    Public Sub ComputationsGiveBalancesOfIntakeLessRequirementAndRefuseAnEmptyRation()
        EweWithRation()
        Assert.True(Sheep.RunComputations())
        With Sheep
            Assert.True(.MEI > 0 AndAlso .MELact > 0 AndAlso .MPI > 0)
            ' The total ME requirement is the sum of its four parts. Each balance is intake less
            ' requirement.
            Assert.Equal(.MEMaint + .MELact + .MEPreg + .MEGrowth, .METotal, 3)
            Assert.Equal(.MEI - .METotal, .MEBalance, 3)
            Assert.Equal(.MPI - .MPTotal, .MPBalance, 3)
            ' Intakes in g/d: 0.8 kg at 0.42 % Ca and 0.24 % P, 0.4 kg at 0.05 % Ca and 0.35 % P.
            Assert.Equal(3.56, .Total_Ca, 3)
            Assert.Equal(3.32, .Total_P, 3)
            Assert.Equal(3.56 - .Ca_Req, .Ca_Balance, 3)
            Assert.Equal(3.32 - .P_Req, .P_Balance, 3)
            ' An open ewe (DaysPreg 0) has no pregnancy requirement.
            Assert.Equal({0.0!, 0.0!}, {.CaPreg, .PPreg})
        End With

        Sheep.QtyFed(0) = 0.0! : Sheep.QtyFed(1) = 0.0!
        ' With every amount zero, RunComputations refuses and returns False.
        Assert.False(Sheep.RunComputations())
    End Sub

    <Fact>
    Public Sub ARunAfterARuminalNDeficitGivesWhatAFreshAnimalGives()
        Sheep = New clsSheep("Dry Ewe")
        Sheep.AddFeedToRation(Feed("Straw", "Grass Forage", 90, 3, 75, 0.2, 0.1), 1.0!)
        Assert.True(Sheep.RunComputations())
        ' Straw at 3 % CP leaves a ruminal nitrogen deficit, seen as a positive FC_RED_Ratio.
        Assert.True(Sheep.FC_RED_Ratio > 0)
        ' Enough protein to end the deficit, on a larger ration.
        Sheep.AddFeedToRation(Feed("Soybean Meal", "Protein Concentrate", 89, 50, 15, 0.3, 0.7), 0.5!)
        Assert.True(Sheep.RunComputations())
        ' The soybean meal ends the deficit, and the ratio returns to 0.
        Assert.Equal(0.0!, Sheep.FC_RED_Ratio)
        Dim Escaped = Sheep.TotalRECB2

        Sheep = New clsSheep("Dry Ewe")
        Sheep.AddFeedToRation(Feed("Straw", "Grass Forage", 90, 3, 75, 0.2, 0.1), 1.0!)
        Sheep.AddFeedToRation(Feed("Soybean Meal", "Protein Concentrate", 89, 50, 15, 0.3, 0.7), 0.5!)
        Assert.True(Sheep.RunComputations())
        ' A fresh animal on the same two feeds gives the same TotalRECB2. So nothing carried over
        ' from the deficit run changes it.
        Assert.Equal(Sheep.TotalRECB2, Escaped)
    End Sub

    <Fact>
    Public Sub MaintenanceAddsNinePercentOfTheIntakeForAdultsButNotForLambs()
        For Each Kind In {"Dry Ewe", "Male Lamb"}
            Sheep = New clsSheep(Kind)
            Sheep.AddFeedToRation(Feed("Grass Hay", "Grass Forage", 88, 10.5, 63, 0.42, 0.24), 0.8!)
            Assert.True(Sheep.RunComputations())
            With Sheep
                ' The base maintenance of sheep (a1 = 0.06214), as EnergyRequirements sums it.
                Dim Base = .SBW ^ 0.75 * 0.06214 * Math.Exp(-0.03 * .Age) * .MaintenanceScale * .TemperatureAdjustment + .NEmact + .NEmhs + .UreaCost * 0.644
                ' The expected value is rebuilt from the animal's own computed terms. Only the dry
                ' ewe adds 0.09 × MEI × 0.644; the lamb adds nothing.
                Assert.Equal(Base + If(Kind = "Dry Ewe", 0.09 * .MEI * 0.644, 0), .NEm_WO_ColdStress, 3)
            End With
        Next
    End Sub
End Class
