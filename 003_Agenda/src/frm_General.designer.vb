Imports EmbeddedData

Partial Public Class frm_General
    Inherits System.Windows.Forms.Form

    Private _components As System.ComponentModel.IContainer

    Friend WithEvents tmrHora As System.Windows.Forms.Timer
    Friend WithEvents frHijo As System.Windows.Forms.Panel
    Friend WithEvents fr_calendar As System.Windows.Forms.Panel
    Friend WithEvents frEmpleadosMod As System.Windows.Forms.Panel
    Friend WithEvents panelEmpleados As PanelTactil.PanelTactil
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents fr_ModificarCita As System.Windows.Forms.Panel
    Friend WithEvents lblNuevaHora As System.Windows.Forms.Label
    Friend WithEvents lblFechaCita As System.Windows.Forms.TextBox
    Friend WithEvents cmdDiaMasMod As System.Windows.Forms.Button
    Friend WithEvents cmdDiaMenosMod As System.Windows.Forms.Button
    Friend WithEvents bt_go As System.Windows.Forms.Button
    Friend WithEvents btn_CambiarEmpleado As System.Windows.Forms.Button
    Friend WithEvents btn_update As System.Windows.Forms.Button
    Friend WithEvents txtObsv As System.Windows.Forms.TextBox
    Friend WithEvents cbo_HoraFin As System.Windows.Forms.ComboBox
    Friend WithEvents cbo_HoraInicio As System.Windows.Forms.ComboBox
    Friend WithEvents txt_mot As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btn_eliminar As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents gridAgenda As System.Windows.Forms.DataGridView
    Friend WithEvents fr_SeparacionH1 As System.Windows.Forms.Panel
    Friend WithEvents fr_SeparacionV As System.Windows.Forms.Panel
    Friend WithEvents fr_motivo As System.Windows.Forms.Panel
    Friend WithEvents chkEnviarWA As System.Windows.Forms.CheckBox
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkEnviarEmail As System.Windows.Forms.CheckBox
    Friend WithEvents txtEmail As System.Windows.Forms.TextBox
    Friend WithEvents txtMotivo As System.Windows.Forms.TextBox
    Friend WithEvents cmdAceptarCita As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblColor As System.Windows.Forms.Button
    Friend WithEvents btnCerrar As System.Windows.Forms.Button
    Friend WithEvents lbl_cerrar As System.Windows.Forms.Label
    Friend WithEvents lblTitulo As System.Windows.Forms.Label
    Friend WithEvents fr_botones As System.Windows.Forms.Panel
    Friend WithEvents BotonAyuda1 As BotonAyuda.BotonAyuda
    Friend WithEvents picError As System.Windows.Forms.PictureBox
    Friend WithEvents cmdImprimir As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents cmd_Ayuda As System.Windows.Forms.Button
    Friend WithEvents cmd_Salir As System.Windows.Forms.Button
    Friend WithEvents fr_cabecera As System.Windows.Forms.Panel
    Friend WithEvents Frame4 As System.Windows.Forms.Panel
    Friend WithEvents lbIdiomas As System.Windows.Forms.ListBox
    Friend WithEvents fr_Zoom4 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom3 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom2 As System.Windows.Forms.Button
    Friend WithEvents fr_Zoom1 As System.Windows.Forms.Button
    Friend WithEvents Bandera As System.Windows.Forms.PictureBox
    Friend WithEvents lblFecha As System.Windows.Forms.TextBox
    Friend WithEvents cmdDiaMas As System.Windows.Forms.Button
    Friend WithEvents cmdDiaMenos As System.Windows.Forms.Button
    Friend WithEvents lblHora As System.Windows.Forms.Label
    Friend WithEvents Timer_color As System.Windows.Forms.Timer
    Friend WithEvents tmrAndroid As System.Windows.Forms.Timer
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents MonthCalendar1 As System.Windows.Forms.MonthCalendar
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LocucionVoz1 As LocucionVoz.LocucionVoz

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(System.Type.GetTypeFromHandle(FormResourceTypes.GetTypeHandle()))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tmrHora = New System.Windows.Forms.Timer(Me._components)
        Me.frHijo = New System.Windows.Forms.Panel()
        Me.fr_calendar = New System.Windows.Forms.Panel()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.MonthCalendar1 = New System.Windows.Forms.MonthCalendar()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.frEmpleadosMod = New System.Windows.Forms.Panel()
        Me.panelEmpleados = New PanelTactil.PanelTactil()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.fr_ModificarCita = New System.Windows.Forms.Panel()
        Me.lblNuevaHora = New System.Windows.Forms.Label()
        Me.lblFechaCita = New System.Windows.Forms.TextBox()
        Me.cmdDiaMasMod = New System.Windows.Forms.Button()
        Me.cmdDiaMenosMod = New System.Windows.Forms.Button()
        Me.bt_go = New System.Windows.Forms.Button()
        Me.btn_CambiarEmpleado = New System.Windows.Forms.Button()
        Me.btn_update = New System.Windows.Forms.Button()
        Me.txtObsv = New System.Windows.Forms.TextBox()
        Me.cbo_HoraFin = New System.Windows.Forms.ComboBox()
        Me.cbo_HoraInicio = New System.Windows.Forms.ComboBox()
        Me.txt_mot = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btn_eliminar = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gridAgenda = New System.Windows.Forms.DataGridView()
        Me.fr_SeparacionH1 = New System.Windows.Forms.Panel()
        Me.fr_SeparacionV = New System.Windows.Forms.Panel()
        Me.fr_motivo = New System.Windows.Forms.Panel()
        Me.chkEnviarWA = New System.Windows.Forms.CheckBox()
        Me.btnColor = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.chkEnviarEmail = New System.Windows.Forms.CheckBox()
        Me.txtEmail = New System.Windows.Forms.TextBox()
        Me.txtMotivo = New System.Windows.Forms.TextBox()
        Me.cmdAceptarCita = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblColor = New System.Windows.Forms.Button()
        Me.btnCerrar = New System.Windows.Forms.Button()
        Me.lbl_cerrar = New System.Windows.Forms.Label()
        Me.lblTitulo = New System.Windows.Forms.Label()
        Me.fr_botones = New System.Windows.Forms.Panel()
        Me.BotonAyuda1 = New BotonAyuda.BotonAyuda()
        Me.picError = New System.Windows.Forms.PictureBox()
        Me.cmdImprimir = New System.Windows.Forms.Button()
        Me.Button5 = New System.Windows.Forms.Button()
        Me.Button4 = New System.Windows.Forms.Button()
        Me.cmd_Ayuda = New System.Windows.Forms.Button()
        Me.cmd_Salir = New System.Windows.Forms.Button()
        Me.fr_cabecera = New System.Windows.Forms.Panel()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me.lbIdiomas = New System.Windows.Forms.ListBox()
        Me.fr_Zoom4 = New System.Windows.Forms.Button()
        Me.fr_Zoom3 = New System.Windows.Forms.Button()
        Me.fr_Zoom2 = New System.Windows.Forms.Button()
        Me.fr_Zoom1 = New System.Windows.Forms.Button()
        Me.Bandera = New System.Windows.Forms.PictureBox()
        Me.lblFecha = New System.Windows.Forms.TextBox()
        Me.cmdDiaMas = New System.Windows.Forms.Button()
        Me.cmdDiaMenos = New System.Windows.Forms.Button()
        Me.lblHora = New System.Windows.Forms.Label()
        Me.Timer_color = New System.Windows.Forms.Timer(Me._components)
        Me.tmrAndroid = New System.Windows.Forms.Timer(Me._components)
        Me.LocucionVoz1 = New LocucionVoz.LocucionVoz()
        Me.frHijo.SuspendLayout()
        Me.fr_calendar.SuspendLayout()
        Me.frEmpleadosMod.SuspendLayout()
        Me.fr_ModificarCita.SuspendLayout()
        CType(Me.gridAgenda, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fr_motivo.SuspendLayout()
        Me.fr_botones.SuspendLayout()
        CType(Me.picError, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.fr_cabecera.SuspendLayout()
        Me.Frame4.SuspendLayout()
        CType(Me.Bandera, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tmrHora
        '
        Me.tmrHora.Enabled = EmbeddedDataReader.ReadInt32(23312) <> 0
        Me.tmrHora.Interval = EmbeddedDataReader.ReadInt32(23316)
        '
        'frHijo
        '
        Me.frHijo.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23320), EmbeddedDataReader.ReadInt32(23324), EmbeddedDataReader.ReadInt32(23328))
        Me.frHijo.Controls.Add(Me.fr_calendar)
        Me.frHijo.Controls.Add(Me.frEmpleadosMod)
        Me.frHijo.Controls.Add(Me.fr_ModificarCita)
        Me.frHijo.Controls.Add(Me.gridAgenda)
        Me.frHijo.Controls.Add(Me.fr_SeparacionH1)
        Me.frHijo.Controls.Add(Me.fr_SeparacionV)
        resources.ApplyResources(Me.frHijo, StringTable.GetString(16420))
        Me.frHijo.Name = StringTable.GetString(16420)
        '
        'fr_calendar
        '
        Me.fr_calendar.Controls.Add(Me.Button2)
        Me.fr_calendar.Controls.Add(Me.Label6)
        Me.fr_calendar.Controls.Add(Me.MonthCalendar1)
        Me.fr_calendar.Controls.Add(Me.Label5)
        resources.ApplyResources(Me.fr_calendar, StringTable.GetString(38775))
        Me.fr_calendar.Name = StringTable.GetString(38775)
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23332), EmbeddedDataReader.ReadInt32(23336), EmbeddedDataReader.ReadInt32(23340))
        resources.ApplyResources(Me.Button2, StringTable.GetString(11858))
        Me.Button2.Name = StringTable.GetString(11858)
        Me.Button2.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23344) <> 0
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, StringTable.GetString(3321))
        Me.Label6.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label6.Name = StringTable.GetString(3321)
        '
        'MonthCalendar1
        '
        resources.ApplyResources(Me.MonthCalendar1, StringTable.GetString(38798))
        Me.MonthCalendar1.Name = StringTable.GetString(38798)
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, StringTable.GetString(3116))
        Me.Label5.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label5.Name = StringTable.GetString(3116)
        '
        'frEmpleadosMod
        '
        Me.frEmpleadosMod.Controls.Add(Me.panelEmpleados)
        Me.frEmpleadosMod.Controls.Add(Me.Label4)
        resources.ApplyResources(Me.frEmpleadosMod, StringTable.GetString(43072))
        Me.frEmpleadosMod.Name = StringTable.GetString(43072)
        '
        'panelEmpleados
        '
        Me.panelEmpleados.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23348), EmbeddedDataReader.ReadInt32(23352), EmbeddedDataReader.ReadInt32(23356))
        Me.panelEmpleados.ColorActivado = EmbeddedDataReader.ReadInt32(23360) <> 0
        Me.panelEmpleados.ColorFondoPanel = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23364), EmbeddedDataReader.ReadInt32(23368), EmbeddedDataReader.ReadInt32(23372))
        Me.panelEmpleados.ColorVisible = EmbeddedDataReader.ReadInt32(23376) <> 0
        Me.panelEmpleados.FlechaDerVisible = EmbeddedDataReader.ReadInt32(23380) <> 0
        Me.panelEmpleados.FlechaIzqVisible = EmbeddedDataReader.ReadInt32(23384) <> 0
        resources.ApplyResources(Me.panelEmpleados, StringTable.GetString(18506))
        Me.panelEmpleados.MovimientoActivado = EmbeddedDataReader.ReadInt32(23388) <> 0
        Me.panelEmpleados.MovimientoVisible = EmbeddedDataReader.ReadInt32(23392) <> 0
        Me.panelEmpleados.Name = StringTable.GetString(18506)
        Me.panelEmpleados.NumColumnasPanelInterno = EmbeddedDataReader.ReadInt32(23396)
        Me.panelEmpleados.NumFilasPanelInterno = EmbeddedDataReader.ReadInt32(23400)
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, StringTable.GetString(3334))
        Me.Label4.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label4.Name = StringTable.GetString(3334)
        '
        'fr_ModificarCita
        '
        Me.fr_ModificarCita.Controls.Add(Me.lblNuevaHora)
        Me.fr_ModificarCita.Controls.Add(Me.lblFechaCita)
        Me.fr_ModificarCita.Controls.Add(Me.cmdDiaMasMod)
        Me.fr_ModificarCita.Controls.Add(Me.cmdDiaMenosMod)
        Me.fr_ModificarCita.Controls.Add(Me.bt_go)
        Me.fr_ModificarCita.Controls.Add(Me.btn_CambiarEmpleado)
        Me.fr_ModificarCita.Controls.Add(Me.btn_update)
        Me.fr_ModificarCita.Controls.Add(Me.txtObsv)
        Me.fr_ModificarCita.Controls.Add(Me.cbo_HoraFin)
        Me.fr_ModificarCita.Controls.Add(Me.cbo_HoraInicio)
        Me.fr_ModificarCita.Controls.Add(Me.txt_mot)
        Me.fr_ModificarCita.Controls.Add(Me.Label2)
        Me.fr_ModificarCita.Controls.Add(Me.btn_eliminar)
        Me.fr_ModificarCita.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.fr_ModificarCita, StringTable.GetString(23725))
        Me.fr_ModificarCita.Name = StringTable.GetString(23725)
        '
        'lblNuevaHora
        '
        resources.ApplyResources(Me.lblNuevaHora, StringTable.GetString(23821))
        Me.lblNuevaHora.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblNuevaHora.Name = StringTable.GetString(23821)
        '
        'lblFechaCita
        '
        Me.lblFechaCita.BorderStyle = CType(EmbeddedDataReader.ReadInt32(23404), System.Windows.Forms.BorderStyle)
        resources.ApplyResources(Me.lblFechaCita, StringTable.GetString(23867))
        Me.lblFechaCita.Name = StringTable.GetString(23867)
        Me.lblFechaCita.ReadOnly = EmbeddedDataReader.ReadInt32(23408) <> 0
        '
        'cmdDiaMasMod
        '
        Me.cmdDiaMasMod.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23412), EmbeddedDataReader.ReadInt32(23416), EmbeddedDataReader.ReadInt32(23420))
        resources.ApplyResources(Me.cmdDiaMasMod, StringTable.GetString(23972))
        Me.cmdDiaMasMod.Name = StringTable.GetString(23972)
        Me.cmdDiaMasMod.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23424) <> 0
        '
        'cmdDiaMenosMod
        '
        Me.cmdDiaMenosMod.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23428), EmbeddedDataReader.ReadInt32(23432), EmbeddedDataReader.ReadInt32(23436))
        resources.ApplyResources(Me.cmdDiaMenosMod, StringTable.GetString(24038))
        Me.cmdDiaMenosMod.Name = StringTable.GetString(24038)
        Me.cmdDiaMenosMod.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23440) <> 0
        '
        'bt_go
        '
        Me.bt_go.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23444), EmbeddedDataReader.ReadInt32(23448), EmbeddedDataReader.ReadInt32(23452))
        resources.ApplyResources(Me.bt_go, StringTable.GetString(24090))
        Me.bt_go.Name = StringTable.GetString(24090)
        Me.bt_go.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23456) <> 0
        '
        'btn_CambiarEmpleado
        '
        Me.btn_CambiarEmpleado.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23460), EmbeddedDataReader.ReadInt32(23464), EmbeddedDataReader.ReadInt32(23468))
        resources.ApplyResources(Me.btn_CambiarEmpleado, StringTable.GetString(24328))
        Me.btn_CambiarEmpleado.Name = StringTable.GetString(24328)
        Me.btn_CambiarEmpleado.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23472) <> 0
        '
        'btn_update
        '
        Me.btn_update.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23476), EmbeddedDataReader.ReadInt32(23480), EmbeddedDataReader.ReadInt32(23484))
        resources.ApplyResources(Me.btn_update, StringTable.GetString(24437))
        Me.btn_update.Name = StringTable.GetString(24437)
        Me.btn_update.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23488) <> 0
        '
        'txtObsv
        '
        Me.txtObsv.BorderStyle = CType(EmbeddedDataReader.ReadInt32(23492), System.Windows.Forms.BorderStyle)
        resources.ApplyResources(Me.txtObsv, StringTable.GetString(24458))
        Me.txtObsv.Name = StringTable.GetString(24458)
        '
        'cbo_HoraFin
        '
        resources.ApplyResources(Me.cbo_HoraFin, StringTable.GetString(24737))
        Me.cbo_HoraFin.FormattingEnabled = EmbeddedDataReader.ReadInt32(23496) <> 0
        Dim itemsHoraFin As System.Windows.Forms.ComboBox.ObjectCollection = Me.cbo_HoraFin.Items
        Dim valoresHoraFin As Object() = ObjectArrays.CreateArray(EmbeddedDataReader.ReadInt32(23500))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23504)) = resources.GetString(StringTable.GetString(43101))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23508)) = resources.GetString(StringTable.GetString(43136))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23512)) = resources.GetString(StringTable.GetString(43173))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23516)) = resources.GetString(StringTable.GetString(43210))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23520)) = resources.GetString(StringTable.GetString(43247))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23524)) = resources.GetString(StringTable.GetString(43284))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23528)) = resources.GetString(StringTable.GetString(43321))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23532)) = resources.GetString(StringTable.GetString(43358))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23536)) = resources.GetString(StringTable.GetString(43395))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23540)) = resources.GetString(StringTable.GetString(43432))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23544)) = resources.GetString(StringTable.GetString(43469))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23548)) = resources.GetString(StringTable.GetString(43508))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23552)) = resources.GetString(StringTable.GetString(43547))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23556)) = resources.GetString(StringTable.GetString(43586))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23560)) = resources.GetString(StringTable.GetString(43625))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23564)) = resources.GetString(StringTable.GetString(43664))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23568)) = resources.GetString(StringTable.GetString(43703))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23572)) = resources.GetString(StringTable.GetString(43742))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23576)) = resources.GetString(StringTable.GetString(43781))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23580)) = resources.GetString(StringTable.GetString(43820))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23584)) = resources.GetString(StringTable.GetString(43859))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23588)) = resources.GetString(StringTable.GetString(43898))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23592)) = resources.GetString(StringTable.GetString(43937))
        valoresHoraFin(EmbeddedDataReader.ReadInt32(23596)) = resources.GetString(StringTable.GetString(43976))
        itemsHoraFin.AddRange(valoresHoraFin)
        Me.cbo_HoraFin.Name = StringTable.GetString(24737)
        '
        'cbo_HoraInicio
        '
        resources.ApplyResources(Me.cbo_HoraInicio, StringTable.GetString(24760))
        Me.cbo_HoraInicio.FormattingEnabled = EmbeddedDataReader.ReadInt32(23600) <> 0
        Dim itemsHoraInicio As System.Windows.Forms.ComboBox.ObjectCollection = Me.cbo_HoraInicio.Items
        Dim valoresHoraInicio As Object() = ObjectArrays.CreateArray(EmbeddedDataReader.ReadInt32(23604))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23608)) = resources.GetString(StringTable.GetString(44015))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23612)) = resources.GetString(StringTable.GetString(44056))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23616)) = resources.GetString(StringTable.GetString(44099))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23620)) = resources.GetString(StringTable.GetString(44142))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23624)) = resources.GetString(StringTable.GetString(44185))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23628)) = resources.GetString(StringTable.GetString(44228))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23632)) = resources.GetString(StringTable.GetString(44271))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23636)) = resources.GetString(StringTable.GetString(44314))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23640)) = resources.GetString(StringTable.GetString(44357))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23644)) = resources.GetString(StringTable.GetString(44400))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23648)) = resources.GetString(StringTable.GetString(44443))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23652)) = resources.GetString(StringTable.GetString(44488))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23656)) = resources.GetString(StringTable.GetString(44533))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23660)) = resources.GetString(StringTable.GetString(44578))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23664)) = resources.GetString(StringTable.GetString(44623))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23668)) = resources.GetString(StringTable.GetString(44668))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23672)) = resources.GetString(StringTable.GetString(44713))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23676)) = resources.GetString(StringTable.GetString(44758))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23680)) = resources.GetString(StringTable.GetString(44803))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23684)) = resources.GetString(StringTable.GetString(44848))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23688)) = resources.GetString(StringTable.GetString(44893))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23692)) = resources.GetString(StringTable.GetString(44938))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23696)) = resources.GetString(StringTable.GetString(44983))
        valoresHoraInicio(EmbeddedDataReader.ReadInt32(23700)) = resources.GetString(StringTable.GetString(45028))
        itemsHoraInicio.AddRange(valoresHoraInicio)
        Me.cbo_HoraInicio.Name = StringTable.GetString(24760)
        '
        'txt_mot
        '
        Me.txt_mot.BorderStyle = CType(EmbeddedDataReader.ReadInt32(23704), System.Windows.Forms.BorderStyle)
        resources.ApplyResources(Me.txt_mot, StringTable.GetString(24789))
        Me.txt_mot.Name = StringTable.GetString(24789)
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, StringTable.GetString(664))
        Me.Label2.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.Label2.Name = StringTable.GetString(664)
        '
        'btn_eliminar
        '
        Me.btn_eliminar.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23708), EmbeddedDataReader.ReadInt32(23712), EmbeddedDataReader.ReadInt32(23716))
        resources.ApplyResources(Me.btn_eliminar, StringTable.GetString(24858))
        Me.btn_eliminar.Name = StringTable.GetString(24858)
        Me.btn_eliminar.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23720) <> 0
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, StringTable.GetString(3826))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23724), EmbeddedDataReader.ReadInt32(23728), EmbeddedDataReader.ReadInt32(23732))
        Me.Label3.Name = StringTable.GetString(3826)
        '
        'gridAgenda
        '
        Me.gridAgenda.AccessibleRole = CType(EmbeddedDataReader.ReadInt32(23736), System.Windows.Forms.AccessibleRole)
        Me.gridAgenda.AllowUserToAddRows = EmbeddedDataReader.ReadInt32(23740) <> 0
        Me.gridAgenda.AllowUserToDeleteRows = EmbeddedDataReader.ReadInt32(23744) <> 0
        Me.gridAgenda.AllowUserToResizeColumns = EmbeddedDataReader.ReadInt32(23748) <> 0
        Me.gridAgenda.AllowUserToResizeRows = EmbeddedDataReader.ReadInt32(23752) <> 0
        Me.gridAgenda.BackgroundColor = System.Drawing.Color.WhiteSmoke
        DataGridViewCellStyle1.Alignment = CType(EmbeddedDataReader.ReadInt32(23756), System.Windows.Forms.DataGridViewContentAlignment)
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Font = New System.Drawing.Font(StringTable.GetString(452), EmbeddedDataReader.ReadSingle(23760), CType(EmbeddedDataReader.ReadInt32(23764), System.Drawing.FontStyle), CType(EmbeddedDataReader.ReadInt32(23768), System.Drawing.GraphicsUnit), CByte(EmbeddedDataReader.ReadInt32(23772)))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = CType(EmbeddedDataReader.ReadInt32(23776), System.Windows.Forms.DataGridViewTriState)
        Me.gridAgenda.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        resources.ApplyResources(Me.gridAgenda, StringTable.GetString(29336))
        Me.gridAgenda.ColumnHeadersHeightSizeMode = CType(EmbeddedDataReader.ReadInt32(23780), System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode)
        DataGridViewCellStyle2.Alignment = CType(EmbeddedDataReader.ReadInt32(23784), System.Windows.Forms.DataGridViewContentAlignment)
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font(StringTable.GetString(452), EmbeddedDataReader.ReadSingle(23788), CType(EmbeddedDataReader.ReadInt32(23792), System.Drawing.FontStyle), CType(EmbeddedDataReader.ReadInt32(23796), System.Drawing.GraphicsUnit), CByte(EmbeddedDataReader.ReadInt32(23800)))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = CType(EmbeddedDataReader.ReadInt32(23804), System.Windows.Forms.DataGridViewTriState)
        Me.gridAgenda.DefaultCellStyle = DataGridViewCellStyle2
        Me.gridAgenda.GridColor = System.Drawing.Color.LightGray
        Me.gridAgenda.Name = StringTable.GetString(29336)
        Me.gridAgenda.ReadOnly = EmbeddedDataReader.ReadInt32(23808) <> 0
        DataGridViewCellStyle3.Alignment = CType(EmbeddedDataReader.ReadInt32(23812), System.Windows.Forms.DataGridViewContentAlignment)
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle3.Font = New System.Drawing.Font(StringTable.GetString(452), EmbeddedDataReader.ReadSingle(23816), CType(EmbeddedDataReader.ReadInt32(23820), System.Drawing.FontStyle), CType(EmbeddedDataReader.ReadInt32(23824), System.Drawing.GraphicsUnit), CByte(EmbeddedDataReader.ReadInt32(23828)))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.Format = StringTable.GetString(28863)
        DataGridViewCellStyle3.NullValue = Captions.NullValue
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = CType(EmbeddedDataReader.ReadInt32(23832), System.Windows.Forms.DataGridViewTriState)
        Me.gridAgenda.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.gridAgenda.RowHeadersWidthSizeMode = CType(EmbeddedDataReader.ReadInt32(23836), System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode)
        Me.gridAgenda.SelectionMode = CType(EmbeddedDataReader.ReadInt32(23840), System.Windows.Forms.DataGridViewSelectionMode)
        '
        'fr_SeparacionH1
        '
        Me.fr_SeparacionH1.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.fr_SeparacionH1, StringTable.GetString(5329))
        Me.fr_SeparacionH1.Name = StringTable.GetString(5329)
        '
        'fr_SeparacionV
        '
        Me.fr_SeparacionV.BackColor = System.Drawing.Color.WhiteSmoke
        resources.ApplyResources(Me.fr_SeparacionV, StringTable.GetString(45073))
        Me.fr_SeparacionV.Name = StringTable.GetString(45073)
        '
        'fr_motivo
        '
        Me.fr_motivo.Controls.Add(Me.chkEnviarWA)
        Me.fr_motivo.Controls.Add(Me.btnColor)
        Me.fr_motivo.Controls.Add(Me.Label7)
        Me.fr_motivo.Controls.Add(Me.chkEnviarEmail)
        Me.fr_motivo.Controls.Add(Me.txtEmail)
        Me.fr_motivo.Controls.Add(Me.txtMotivo)
        Me.fr_motivo.Controls.Add(Me.cmdAceptarCita)
        Me.fr_motivo.Controls.Add(Me.Label1)
        Me.fr_motivo.Controls.Add(Me.lblColor)
        Me.fr_motivo.Controls.Add(Me.btnCerrar)
        Me.fr_motivo.Controls.Add(Me.lbl_cerrar)
        resources.ApplyResources(Me.fr_motivo, StringTable.GetString(25917))
        Me.fr_motivo.Name = StringTable.GetString(25917)
        '
        'chkEnviarWA
        '
        resources.ApplyResources(Me.chkEnviarWA, StringTable.GetString(25971))
        Me.chkEnviarWA.Name = StringTable.GetString(25971)
        Me.chkEnviarWA.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23844) <> 0
        '
        'btnColor
        '
        Me.btnColor.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23848), EmbeddedDataReader.ReadInt32(23852), EmbeddedDataReader.ReadInt32(23856))
        resources.ApplyResources(Me.btnColor, StringTable.GetString(23787))
        Me.btnColor.Name = StringTable.GetString(23787)
        Me.btnColor.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23860) <> 0
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, StringTable.GetString(3213))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23864), EmbeddedDataReader.ReadInt32(23868), EmbeddedDataReader.ReadInt32(23872))
        Me.Label7.Name = StringTable.GetString(3213)
        '
        'chkEnviarEmail
        '
        resources.ApplyResources(Me.chkEnviarEmail, StringTable.GetString(26052))
        Me.chkEnviarEmail.Name = StringTable.GetString(26052)
        Me.chkEnviarEmail.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23876) <> 0
        '
        'txtEmail
        '
        Me.txtEmail.BorderStyle = CType(EmbeddedDataReader.ReadInt32(23880), System.Windows.Forms.BorderStyle)
        resources.ApplyResources(Me.txtEmail, StringTable.GetString(4925))
        Me.txtEmail.Name = StringTable.GetString(4925)
        '
        'txtMotivo
        '
        Me.txtMotivo.BorderStyle = CType(EmbeddedDataReader.ReadInt32(23884), System.Windows.Forms.BorderStyle)
        resources.ApplyResources(Me.txtMotivo, StringTable.GetString(26124))
        Me.txtMotivo.Name = StringTable.GetString(26124)
        '
        'cmdAceptarCita
        '
        Me.cmdAceptarCita.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23888), EmbeddedDataReader.ReadInt32(23892), EmbeddedDataReader.ReadInt32(23896))
        resources.ApplyResources(Me.cmdAceptarCita, StringTable.GetString(26184))
        Me.cmdAceptarCita.Name = StringTable.GetString(26184)
        Me.cmdAceptarCita.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23900) <> 0
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, StringTable.GetString(987))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23904), EmbeddedDataReader.ReadInt32(23908), EmbeddedDataReader.ReadInt32(23912))
        Me.Label1.Name = StringTable.GetString(987)
        '
        'lblColor
        '
        Me.lblColor.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23916), EmbeddedDataReader.ReadInt32(23920), EmbeddedDataReader.ReadInt32(23924))
        resources.ApplyResources(Me.lblColor, StringTable.GetString(23804))
        Me.lblColor.Name = StringTable.GetString(23804)
        Me.lblColor.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23928) <> 0
        '
        'btnCerrar
        '
        Me.btnCerrar.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23932), EmbeddedDataReader.ReadInt32(23936), EmbeddedDataReader.ReadInt32(23940))
        resources.ApplyResources(Me.btnCerrar, StringTable.GetString(26272))
        Me.btnCerrar.Name = StringTable.GetString(26272)
        Me.btnCerrar.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23944) <> 0
        '
        'lbl_cerrar
        '
        resources.ApplyResources(Me.lbl_cerrar, StringTable.GetString(26291))
        Me.lbl_cerrar.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lbl_cerrar.Name = StringTable.GetString(26291)
        '
        'lblTitulo
        '
        resources.ApplyResources(Me.lblTitulo, StringTable.GetString(16109))
        Me.lblTitulo.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblTitulo.Name = StringTable.GetString(16109)
        '
        'fr_botones
        '
        Me.fr_botones.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23948), EmbeddedDataReader.ReadInt32(23952), EmbeddedDataReader.ReadInt32(23956))
        Me.fr_botones.Controls.Add(Me.LocucionVoz1)
        Me.fr_botones.Controls.Add(Me.BotonAyuda1)
        Me.fr_botones.Controls.Add(Me.picError)
        Me.fr_botones.Controls.Add(Me.cmdImprimir)
        Me.fr_botones.Controls.Add(Me.Button5)
        Me.fr_botones.Controls.Add(Me.Button4)
        Me.fr_botones.Controls.Add(Me.cmd_Ayuda)
        Me.fr_botones.Controls.Add(Me.cmd_Salir)
        resources.ApplyResources(Me.fr_botones, StringTable.GetString(16220))
        Me.fr_botones.Name = StringTable.GetString(16220)
        '
        'BotonAyuda1
        '
        resources.ApplyResources(Me.BotonAyuda1, StringTable.GetString(16988))
        Me.BotonAyuda1.Name = StringTable.GetString(16988)
        Me.BotonAyuda1.WebAyuda = StringTable.GetString(45102)
        '
        'picError
        '
        resources.ApplyResources(Me.picError, StringTable.GetString(45193))
        Me.picError.Name = StringTable.GetString(45193)
        Me.picError.TabStop = EmbeddedDataReader.ReadInt32(23960) <> 0
        '
        'cmdImprimir
        '
        Me.cmdImprimir.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23964), EmbeddedDataReader.ReadInt32(23968), EmbeddedDataReader.ReadInt32(23972))
        resources.ApplyResources(Me.cmdImprimir, StringTable.GetString(39072))
        Me.cmdImprimir.Name = StringTable.GetString(39072)
        Me.cmdImprimir.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23976) <> 0
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(23980), EmbeddedDataReader.ReadInt32(23984), EmbeddedDataReader.ReadInt32(23988))
        resources.ApplyResources(Me.Button5, StringTable.GetString(3659))
        Me.Button5.Name = StringTable.GetString(3659)
        Me.Button5.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23992) <> 0
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.PeachPuff
        resources.ApplyResources(Me.Button4, StringTable.GetString(3584))
        Me.Button4.Name = StringTable.GetString(3584)
        Me.Button4.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(23996) <> 0
        '
        'cmd_Ayuda
        '
        Me.cmd_Ayuda.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(24000), EmbeddedDataReader.ReadInt32(24004), EmbeddedDataReader.ReadInt32(24008))
        resources.ApplyResources(Me.cmd_Ayuda, StringTable.GetString(17182))
        Me.cmd_Ayuda.Name = StringTable.GetString(17182)
        Me.cmd_Ayuda.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(24012) <> 0
        '
        'cmd_Salir
        '
        Me.cmd_Salir.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(24016), EmbeddedDataReader.ReadInt32(24020), EmbeddedDataReader.ReadInt32(24024))
        resources.ApplyResources(Me.cmd_Salir, StringTable.GetString(498))
        Me.cmd_Salir.Name = StringTable.GetString(498)
        Me.cmd_Salir.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(24028) <> 0
        '
        'fr_cabecera
        '
        Me.fr_cabecera.BackColor = System.Drawing.SystemColors.ControlText
        Me.fr_cabecera.Controls.Add(Me.Frame4)
        Me.fr_cabecera.Controls.Add(Me.Bandera)
        Me.fr_cabecera.Controls.Add(Me.frHijo)
        Me.fr_cabecera.Controls.Add(Me.fr_motivo)
        Me.fr_cabecera.Controls.Add(Me.lblFecha)
        Me.fr_cabecera.Controls.Add(Me.cmdDiaMas)
        Me.fr_cabecera.Controls.Add(Me.cmdDiaMenos)
        Me.fr_cabecera.Controls.Add(Me.lblHora)
        Me.fr_cabecera.Controls.Add(Me.fr_botones)
        Me.fr_cabecera.Controls.Add(Me.lblTitulo)
        resources.ApplyResources(Me.fr_cabecera, StringTable.GetString(17330))
        Me.fr_cabecera.Name = StringTable.GetString(17330)
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(24032), EmbeddedDataReader.ReadInt32(24036), EmbeddedDataReader.ReadInt32(24040))
        Me.Frame4.Controls.Add(Me.lbIdiomas)
        Me.Frame4.Controls.Add(Me.fr_Zoom4)
        Me.Frame4.Controls.Add(Me.fr_Zoom3)
        Me.Frame4.Controls.Add(Me.fr_Zoom2)
        Me.Frame4.Controls.Add(Me.fr_Zoom1)
        resources.ApplyResources(Me.Frame4, StringTable.GetString(17353))
        Me.Frame4.Name = StringTable.GetString(17353)
        '
        'lbIdiomas
        '
        Me.lbIdiomas.BorderStyle = CType(EmbeddedDataReader.ReadInt32(24044), System.Windows.Forms.BorderStyle)
        resources.ApplyResources(Me.lbIdiomas, StringTable.GetString(17458))
        Me.lbIdiomas.FormattingEnabled = EmbeddedDataReader.ReadInt32(24048) <> 0
        Dim itemsIdiomas As System.Windows.Forms.ListBox.ObjectCollection = Me.lbIdiomas.Items
        Dim valoresIdiomas As Object() = ObjectArrays.CreateArray(EmbeddedDataReader.ReadInt32(24052))
        valoresIdiomas(EmbeddedDataReader.ReadInt32(24056)) = resources.GetString(StringTable.GetString(32950))
        valoresIdiomas(EmbeddedDataReader.ReadInt32(24060)) = resources.GetString(StringTable.GetString(32981))
        valoresIdiomas(EmbeddedDataReader.ReadInt32(24064)) = resources.GetString(StringTable.GetString(33014))
        valoresIdiomas(EmbeddedDataReader.ReadInt32(24068)) = resources.GetString(StringTable.GetString(33047))
        valoresIdiomas(EmbeddedDataReader.ReadInt32(24072)) = resources.GetString(StringTable.GetString(33080))
        valoresIdiomas(EmbeddedDataReader.ReadInt32(24076)) = resources.GetString(StringTable.GetString(33113))
        valoresIdiomas(EmbeddedDataReader.ReadInt32(24080)) = resources.GetString(StringTable.GetString(33146))
        itemsIdiomas.AddRange(valoresIdiomas)
        Me.lbIdiomas.Name = StringTable.GetString(17458)
        '
        'fr_Zoom4
        '
        Me.fr_Zoom4.BackColor = System.Drawing.Color.LightGray
        resources.ApplyResources(Me.fr_Zoom4, StringTable.GetString(17477))
        Me.fr_Zoom4.Name = StringTable.GetString(17477)
        Me.fr_Zoom4.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(24084) <> 0
        '
        'fr_Zoom3
        '
        Me.fr_Zoom3.BackColor = System.Drawing.Color.Silver
        resources.ApplyResources(Me.fr_Zoom3, StringTable.GetString(17494))
        Me.fr_Zoom3.Name = StringTable.GetString(17494)
        Me.fr_Zoom3.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(24088) <> 0
        '
        'fr_Zoom2
        '
        Me.fr_Zoom2.BackColor = System.Drawing.Color.DarkGray
        Me.fr_Zoom2.FlatAppearance.BorderColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.fr_Zoom2, StringTable.GetString(17511))
        Me.fr_Zoom2.Name = StringTable.GetString(17511)
        Me.fr_Zoom2.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(24092) <> 0
        '
        'fr_Zoom1
        '
        Me.fr_Zoom1.BackColor = System.Drawing.Color.Gray
        resources.ApplyResources(Me.fr_Zoom1, StringTable.GetString(17528))
        Me.fr_Zoom1.Name = StringTable.GetString(17528)
        Me.fr_Zoom1.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(24096) <> 0
        '
        'Bandera
        '
        resources.ApplyResources(Me.Bandera, StringTable.GetString(17572))
        Me.Bandera.Name = StringTable.GetString(17572)
        Me.Bandera.TabStop = EmbeddedDataReader.ReadInt32(24100) <> 0
        '
        'lblFecha
        '
        Me.lblFecha.BorderStyle = CType(EmbeddedDataReader.ReadInt32(24104), System.Windows.Forms.BorderStyle)
        resources.ApplyResources(Me.lblFecha, StringTable.GetString(29269))
        Me.lblFecha.Name = StringTable.GetString(29269)
        Me.lblFecha.ReadOnly = EmbeddedDataReader.ReadInt32(24108) <> 0
        '
        'cmdDiaMas
        '
        Me.cmdDiaMas.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(24112), EmbeddedDataReader.ReadInt32(24116), EmbeddedDataReader.ReadInt32(24120))
        resources.ApplyResources(Me.cmdDiaMas, StringTable.GetString(38827))
        Me.cmdDiaMas.Name = StringTable.GetString(38827)
        Me.cmdDiaMas.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(24124) <> 0
        '
        'cmdDiaMenos
        '
        Me.cmdDiaMenos.BackColor = System.Drawing.Color.FromArgb(EmbeddedDataReader.ReadInt32(24128), EmbeddedDataReader.ReadInt32(24132), EmbeddedDataReader.ReadInt32(24136))
        resources.ApplyResources(Me.cmdDiaMenos, StringTable.GetString(38846))
        Me.cmdDiaMenos.Name = StringTable.GetString(38846)
        Me.cmdDiaMenos.UseVisualStyleBackColor = EmbeddedDataReader.ReadInt32(24140) <> 0
        '
        'lblHora
        '
        resources.ApplyResources(Me.lblHora, StringTable.GetString(29537))
        Me.lblHora.ForeColor = System.Drawing.Color.WhiteSmoke
        Me.lblHora.Name = StringTable.GetString(29537)
        '
        'Timer_color
        '
        Me.Timer_color.Enabled = EmbeddedDataReader.ReadInt32(24144) <> 0
        Me.Timer_color.Interval = EmbeddedDataReader.ReadInt32(24148)
        '
        'tmrAndroid
        '
        Me.tmrAndroid.Interval = EmbeddedDataReader.ReadInt32(24152)
        '
        'LocucionVoz1
        '
        Me.LocucionVoz1.IdAudio = StringTable.GetString(18212)
        resources.ApplyResources(Me.LocucionVoz1, StringTable.GetString(45210))
        Me.LocucionVoz1.Name = StringTable.GetString(45210)
        '
        'frm_General
        '
        resources.ApplyResources(Me, StringTable.GetString(33237))
        Me.AutoScaleMode = CType(EmbeddedDataReader.ReadInt32(24156), System.Windows.Forms.AutoScaleMode)
        Me.Controls.Add(Me.fr_cabecera)
        Me.DoubleBuffered = EmbeddedDataReader.ReadInt32(24160) <> 0
        Me.Name = StringTable.GetString(45235)
        Me.frHijo.ResumeLayout(EmbeddedDataReader.ReadInt32(24164) <> 0)
        Me.fr_calendar.ResumeLayout(EmbeddedDataReader.ReadInt32(24168) <> 0)
        Me.fr_calendar.PerformLayout()
        Me.frEmpleadosMod.ResumeLayout(EmbeddedDataReader.ReadInt32(24172) <> 0)
        Me.fr_ModificarCita.ResumeLayout(EmbeddedDataReader.ReadInt32(24176) <> 0)
        Me.fr_ModificarCita.PerformLayout()
        CType(Me.gridAgenda, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fr_motivo.ResumeLayout(EmbeddedDataReader.ReadInt32(24180) <> 0)
        Me.fr_motivo.PerformLayout()
        Me.fr_botones.ResumeLayout(EmbeddedDataReader.ReadInt32(24184) <> 0)
        CType(Me.picError, System.ComponentModel.ISupportInitialize).EndInit()
        Me.fr_cabecera.ResumeLayout(EmbeddedDataReader.ReadInt32(24188) <> 0)
        Me.fr_cabecera.PerformLayout()
        Me.Frame4.ResumeLayout(EmbeddedDataReader.ReadInt32(24192) <> 0)
        CType(Me.Bandera, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(EmbeddedDataReader.ReadInt32(24196) <> 0)
    End Sub
End Class
