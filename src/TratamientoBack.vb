Imports System.Threading

''' <summary>
''' Runs a job on a worker thread and hands its result, and any progress it reports, to the thread
''' that created this object (the form's) without blocking it.
''' </summary>
Public Class TratamientoBack
    Public Delegate Function InicioTratamiento(ByVal estado As Object) As Object
    Public Delegate Sub RetornaTratamiento(ByVal resultado As Object)

    Private inicio As InicioTratamiento
    Private retorno As RetornaTratamiento
    Private estado As Object
    'El contexto del hilo que nos crea (el del formulario)
    Private contexto As SynchronizationContext = If(SynchronizationContext.Current, New SynchronizationContext)

    Public Sub New(ByVal inicio As InicioTratamiento, ByVal retorno As RetornaTratamiento, ByVal estado As Object)
        Me.inicio = inicio
        Me.retorno = retorno
        Me.estado = estado
    End Sub

    Public Sub Start()
        ThreadPool.QueueUserWorkItem(Sub() contexto.Post(Sub(resultado) retorno(resultado), inicio(estado)))
    End Sub

    Public Sub Report(ByVal aviso As RetornaTratamiento, ByVal valor As Object)
        contexto.Post(Sub(v) aviso(v), valor)
    End Sub
End Class
