''' <summary>
''' Runs an hourly System.Timers.Timer that raises Declenchement_Purge_Observateur at most once a
''' day, for the owner to handle. Demarrer sets the reference time and starts the timer. Each tick
''' disables the timer, does its check on a BackgroundWorker and re-enables the timer on completion,
''' so ticks never overlap. Arreter stops and releases the timer.
''' </summary>
Public Class claWinTimer

#Region "Membres privés"

	Private _oBag As claBag

	' Timers et données liées aux timers
	Private _TimerGeneral As System.Timers.Timer
	''' <summary>
	''' The tick time as converted by DateTimeInMinutes; it is written on the timer thread before
	''' the worker starts and read by f_Declencheur_Purge_Observateur.
	''' </summary>
	Private _Date_Timer As Date
	''' <summary>
	''' Reset by Demarrer and after each purge, so the first purge comes no earlier than one day
	''' after start and later purges stay at least a day apart.
	''' </summary>
	Private _Date_Dernier_Declenchement_Purge_Observateur As Date

#End Region '================================================================================

#Region "Constantes"

	Const ctInterval_TimerGeneral_Minutes As Integer = 60

#End Region '================================================================================

#Region "Evènements"

	''' <summary>
	''' Raised on the worker's thread-pool thread, not on the UI thread; any exception thrown by a
	''' handler is swallowed by f_TimerGeneral_DoWork.
	''' </summary>
	Public Event Declenchement_Purge_Observateur()

#End Region '================================================================================

#Region "Méthodes publiques"

	Sub New(ByVal p_oBag As claBag)
		_oBag = p_oBag
	End Sub '=================================================================

	Public Sub Demarrer()
		_Date_Dernier_Declenchement_Purge_Observateur = CalreVo.Kernel.DateTimeTools.NowInMinutes

		_TimerGeneral = New System.Timers.Timer()
		AddHandler _TimerGeneral.Elapsed, AddressOf f_TimerGeneral_Declenchement
		' 60 × 60 × 1000 = 3,600,000 ms, which is one tick per hour.
		_TimerGeneral.Interval = ctInterval_TimerGeneral_Minutes * 60 * 1000
		_TimerGeneral.Start()

	End Sub '=================================================================

	Public Sub Arreter()
		If _TimerGeneral IsNot Nothing Then
			_TimerGeneral.AutoReset = False
			_TimerGeneral.Close()
			_TimerGeneral.Dispose()
			_TimerGeneral = Nothing
		End If
	End Sub '=================================================================

#End Region '================================================================================

#Region "Méthodes privées"

	' Traitements du déclenchement périodique associé au timer :
	Private Sub f_TimerGeneral_Declenchement(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)
		' Disabling first keeps the next Elapsed from firing while this tick's work is still
		' running.
		_TimerGeneral.Enabled = False

		_Date_Timer = CalreVo.Kernel.DateTimeTools.DateTimeInMinutes(e.SignalTime)

		' (Nous n'avons pas besoin de "proteger" ce code car il n'est pas susceptible 
		' d'appeler du code Presentation.)

		Dim backgroundWorker As New System.ComponentModel.BackgroundWorker()
		backgroundWorker.WorkerReportsProgress = False
		backgroundWorker.WorkerSupportsCancellation = True
		AddHandler backgroundWorker.DoWork, AddressOf f_TimerGeneral_DoWork
		AddHandler backgroundWorker.RunWorkerCompleted, AddressOf f_TimerGeneral_RunWorkerCompleted
		backgroundWorker.RunWorkerAsync()

	End Sub '=================================================================

	Private Sub f_TimerGeneral_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs)
		Try
			f_Declencheur_Purge_Observateur()
		Catch
		End Try
	End Sub '=================================================================

	''' <summary>
	''' Setting Enabled back to True restarts the interval, so the next tick comes one hour after
	''' the work ends rather than one hour after the previous tick.
	''' </summary>
	Private Sub f_TimerGeneral_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs)
		' Arreter may have released the timer while the worker ran: it then stays stopped.
		If _TimerGeneral IsNot Nothing Then _TimerGeneral.Enabled = True

	End Sub

	Private Sub f_Declencheur_Purge_Observateur()
		' Example: with the last trigger at 08:00, a tick signalled at 08:00 the next day passes
		' because equality counts, while any earlier tick does not.
		If _Date_Dernier_Declenchement_Purge_Observateur.AddDays(1) <= _Date_Timer Then
			_Date_Dernier_Declenchement_Purge_Observateur = CalreVo.Kernel.DateTimeTools.NowInMinutes

			RaiseEvent Declenchement_Purge_Observateur()
		End If
	End Sub '=================================================================

#End Region '================================================================================

End Class '=====================================================================
