''' <summary>
''' Runs the enemy pool once per frame. It moves every live enemy in slots 0 to 99 and frees a slot
''' when that enemy's Out is 1, then draws the enemies that remain in a second pass.
''' </summary>
Module EnemyModule
    Public Sub EnemyMain()
        EnemyMove()
        EnemyShot()
        EnemyDraw()
    End Sub

    Private Sub EnemyMove()
        Dim i As Integer

        For i = 0 To 99
            If Not (oEnemy(i) Is Nothing) Then
                oEnemy(i).EnemyMove()
                If oEnemy(i).Out = 1 Then
                    oEnemy(i) = Nothing
                End If
            End If
        Next
    End Sub
    Private Sub EnemyShot()

    End Sub
    Private Sub EnemyDraw()
        Dim i As Integer

        For i = 0 To 99
            If Not (oEnemy(i) Is Nothing) Then
                oEnemy(i).Draw()
            End If
        Next
    End Sub
End Module
