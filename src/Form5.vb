''' <summary>
''' Collects the user's profile answers and, only when the name and birth year are non-empty and
''' every combo box has a selection, passes the displayed texts to VVComm.UpdateUserProfile.
''' </summary>
Public Class Form5

    ''' <summary>
    ''' Or evaluates every test rather than stopping at the first failure, which is harmless here;
    ''' the birth year is passed on as text and only checked for emptiness.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles submitButton.Click
        'See if everything has been filled out
        If nameTextBox.Text = "" Or birthYearTextBox.Text = "" Or genderComboBox.SelectedIndex = -1 Or partyComboBox.SelectedIndex = -1 Or raceComboBox.SelectedIndex = -1 Or educationComboBox.SelectedIndex = -1 Or votedLastComboBox.SelectedIndex = -1 Then
            MessageBox.Show("Error, all fields are required. Please fill out each field and press submit. Thank you!")
        Else
            'Update Profile
            VVComm.UpdateUserProfile(genderComboBox.Text, partyComboBox.Text, raceComboBox.Text, educationComboBox.Text, votedLastComboBox.Text, nameTextBox.Text, birthYearTextBox.Text)
        End If
    End Sub

End Class
