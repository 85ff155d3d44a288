''' <summary>
''' Checks the quick-dial tab: a tap on a slot shows its contact or clears the view when the slot is
''' empty, View and Delete act on the tapped slot, and Clear empties every slot. The slot contents
''' come from Reset, where slot 0 holds id 7 and slot 4 holds id 9.
''' </summary>
Public Class QuickDialTests
    <Fact>
    Sub TappingASlotShowsItsContactAndAnEmptySlotClearsIt()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Ui.Click(f.pbCubeA0)
                   ' This point falls in slot 0, which holds contact 7.
                   Ui.Tap(f.pbQDicon, 10, 10)
                   Assert.Equal("Smith, Anna", f.lblQDcontactName.Text)
                   Assert.Equal("07700 900123", f.lblQDcontactmobiletelephonenumber.Text)
                   Assert.NotNull(f.pbQDselectedContact.Image)
                   Assert.True(f.btnQDviewcontact.Enabled)
                   Assert.True(f.btnQDDeletecontact.Enabled)

                   ' This point falls in an empty slot, which clears the contact fields and
                   ' disables both buttons without showing any dialog.
                   Ui.Tap(f.pbQDicon, 50, 50)
                   Assert.Equal("", f.lblQDcontactName.Text)
                   Assert.Equal("", f.lblQDcontactmobiletelephonenumber.Text)
                   Assert.Null(f.pbQDselectedContact.Image)
                   Assert.False(f.btnQDviewcontact.Enabled)
                   Assert.False(f.btnQDDeletecontact.Enabled)
                   Assert.Empty(Ui.Shown)
               End Sub)
    End Sub

    <Fact>
    Sub ViewShowsTheTappedContactAndDeleteEmptiesItsSlot()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Ui.Click(f.pbCubeA0)
                   ' This point falls in slot 4, which holds contact 9.
                   Ui.Tap(f.pbQDicon, 30, 25)
                   Assert.Equal("Jones, Bob", f.lblQDcontactName.Text)
                   f.btnQDviewcontact.PerformClick()
                   Assert.Contains("Jones, Bob" & vbCrLf & "Mobile: 07700 900456", Ui.Shown.Single())

                   Ui.Tap(f.pbQDicon, 10, 10)
                   ' The test answers No to the confirmation dialog, so the slot keeps 7.
                   Ui.Answer = Function(d) Ui.Press(d, "No")
                   f.btnQDDeletecontact.PerformClick()
                   Assert.Equal(7, CInt(main.MySettings.QD(0).currentValue))

                   ' Goes back to the default answer, Yes, so the next delete goes through.
                   Ui.Answer = Nothing
                   f.btnQDDeletecontact.PerformClick()
                   Assert.Contains("Remove QuickDial Contact", Ui.Shown.Last())
                   Assert.Equal(0, CInt(main.MySettings.QD(0).currentValue))
                   Assert.Equal("", f.lblQDcontactName.Text)
                   ' Once slot 0 is empty, the face picture shows the quick-dial background colour
                   ' at this point.
                   Phone.AssertShows(f.pbCubeA0.Image, 10 + 36, 11 + 38, Phone.QDColor)
                   f.mnuSave.PerformClick()
               End Sub)
        ' Read after the program has closed: save wrote 0 to slot 0 and left slot 4 at 9.
        Assert.Equal(0, CInt(Phone.GetValue("Software\HTC\Quickdial\Contacts", "0")))
        Assert.Equal(9, CInt(Phone.GetValue("Software\HTC\Quickdial\Contacts", "4")))
    End Sub

    <Fact>
    Sub ClearQuickDialContactsEmptiesEverySlot()
        Ui.Run(Sub()
                   Phone.Reset()
                   Dim f As Form1 = Phone.Start()
                   Ui.Click(f.pbCubeA0)
                   f.btnQDClearcontacts.PerformClick()
                   ' Every slot in the settings is 0 straight after Clear, before any save.
                   Assert.All(main.MySettings.QD, Sub(slot) Assert.Equal(0, CInt(slot.currentValue)))
                   Assert.False(f.btnQDviewcontact.Enabled)
               End Sub)
    End Sub
End Class
