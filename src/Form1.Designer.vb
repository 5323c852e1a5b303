<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Lista_plikow = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Dodaj_Folder = New System.Windows.Forms.Button()
        Me.Dodaj_plik = New System.Windows.Forms.Button()
        Me.Wykonaj_kopie = New System.Windows.Forms.Button()
        Me.Usun = New System.Windows.Forms.Button()
        Me.DodajFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.DodajPlik = New System.Windows.Forms.OpenFileDialog()
        Me.Dodaj_folder_docelowy = New System.Windows.Forms.Button()
        Me.Scieszka_folderu_docelowego = New System.Windows.Forms.TextBox()
        Me.FolderDocelowy = New System.Windows.Forms.FolderBrowserDialog()
        Me.haslo = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Lista_plikow
        '
        Me.Lista_plikow.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.Lista_plikow.Location = New System.Drawing.Point(212, 12)
        Me.Lista_plikow.Name = "Lista_plikow"
        Me.Lista_plikow.Size = New System.Drawing.Size(515, 249)
        Me.Lista_plikow.TabIndex = 0
        Me.Lista_plikow.UseCompatibleStateImageBehavior = False
        Me.Lista_plikow.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Pliki i foldery"
        Me.ColumnHeader1.Width = 489
        '
        'Dodaj_Folder
        '
        Me.Dodaj_Folder.Location = New System.Drawing.Point(13, 13)
        Me.Dodaj_Folder.Name = "Dodaj_Folder"
        Me.Dodaj_Folder.Size = New System.Drawing.Size(193, 23)
        Me.Dodaj_Folder.TabIndex = 1
        Me.Dodaj_Folder.Text = "Dodaj folder"
        Me.Dodaj_Folder.UseVisualStyleBackColor = True
        '
        'Dodaj_plik
        '
        Me.Dodaj_plik.Location = New System.Drawing.Point(13, 42)
        Me.Dodaj_plik.Name = "Dodaj_plik"
        Me.Dodaj_plik.Size = New System.Drawing.Size(193, 23)
        Me.Dodaj_plik.TabIndex = 2
        Me.Dodaj_plik.Text = "Dodaj plik"
        Me.Dodaj_plik.UseVisualStyleBackColor = True
        '
        'Wykonaj_kopie
        '
        Me.Wykonaj_kopie.Enabled = False
        Me.Wykonaj_kopie.Location = New System.Drawing.Point(13, 167)
        Me.Wykonaj_kopie.Name = "Wykonaj_kopie"
        Me.Wykonaj_kopie.Size = New System.Drawing.Size(193, 23)
        Me.Wykonaj_kopie.TabIndex = 3
        Me.Wykonaj_kopie.Text = "Wykonaj kopie"
        Me.Wykonaj_kopie.UseVisualStyleBackColor = True
        '
        'Usun
        '
        Me.Usun.Location = New System.Drawing.Point(12, 267)
        Me.Usun.Name = "Usun"
        Me.Usun.Size = New System.Drawing.Size(193, 23)
        Me.Usun.TabIndex = 4
        Me.Usun.Text = "Usuń z listy"
        Me.Usun.UseVisualStyleBackColor = True
        '
        'DodajPlik
        '
        Me.DodajPlik.FileName = "DodajPlik"
        '
        'Dodaj_folder_docelowy
        '
        Me.Dodaj_folder_docelowy.Location = New System.Drawing.Point(12, 238)
        Me.Dodaj_folder_docelowy.Name = "Dodaj_folder_docelowy"
        Me.Dodaj_folder_docelowy.Size = New System.Drawing.Size(193, 23)
        Me.Dodaj_folder_docelowy.TabIndex = 5
        Me.Dodaj_folder_docelowy.Text = "Folder docelowy"
        Me.Dodaj_folder_docelowy.UseVisualStyleBackColor = True
        '
        'Scieszka_folderu_docelowego
        '
        Me.Scieszka_folderu_docelowego.Location = New System.Drawing.Point(212, 273)
        Me.Scieszka_folderu_docelowego.Name = "Scieszka_folderu_docelowego"
        Me.Scieszka_folderu_docelowego.ReadOnly = True
        Me.Scieszka_folderu_docelowego.Size = New System.Drawing.Size(515, 20)
        Me.Scieszka_folderu_docelowego.TabIndex = 6
        '
        'haslo
        '
        Me.haslo.Location = New System.Drawing.Point(13, 118)
        Me.haslo.Name = "haslo"
        Me.haslo.Size = New System.Drawing.Size(192, 20)
        Me.haslo.TabIndex = 7
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(747, 304)
        Me.Controls.Add(Me.haslo)
        Me.Controls.Add(Me.Scieszka_folderu_docelowego)
        Me.Controls.Add(Me.Dodaj_folder_docelowy)
        Me.Controls.Add(Me.Usun)
        Me.Controls.Add(Me.Wykonaj_kopie)
        Me.Controls.Add(Me.Dodaj_plik)
        Me.Controls.Add(Me.Dodaj_Folder)
        Me.Controls.Add(Me.Lista_plikow)
        Me.Name = "Form1"
        Me.Text = "Tworzenie kopii zapasowej"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Lista_plikow As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Dodaj_Folder As System.Windows.Forms.Button
    Friend WithEvents Dodaj_plik As System.Windows.Forms.Button
    Friend WithEvents Wykonaj_kopie As System.Windows.Forms.Button
    Friend WithEvents Usun As System.Windows.Forms.Button
    Friend WithEvents DodajFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents DodajPlik As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Dodaj_folder_docelowy As System.Windows.Forms.Button
    Friend WithEvents Scieszka_folderu_docelowego As System.Windows.Forms.TextBox
    Friend WithEvents FolderDocelowy As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents haslo As System.Windows.Forms.TextBox
End Class
