Imports Blackbaud.AppFx.WebAPI
Imports Blackbaud.AppFx.XmlTypes.DataForms

Namespace AddForms.BatchInstance

  Partial Public Class BatchTemplateAddFormSettings


  End Class 'BatchTemplateAddFormSettings

  Partial Public Class BatchTemplateAddForm
    Implements AddForms.Interfaces.IBatchTemplateAddForm


  End Class 'BatchTemplateAddForm

End Namespace
