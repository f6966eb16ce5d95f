' Reapplies localized resources to an already built form or component at run time, reading the
' same embedded resources the designer uses. load_resources picks the stream for the current
' culture or the neutral one, gathers instance fields by reflection, and for each object field
' resolves a resource name, applies its properties through ComponentResourceManager and refills
' content collections item by item. Layout is suspended before and resumed after, and any
' exception ends the work silently.
Imports System.Resources
Imports System.ComponentModel
Imports System.IO
Imports System.Threading
Imports System.Globalization
Imports System.Reflection


Namespace ResourceLoading
Public Class ComponentResourceLoader
  Public Shared Sub load_resources(ByVal F As Object)
    Try
      If TypeOf F Is Control Then CType(F, Control).SuspendLayout()
      Try
        Dim t As Type = F.GetType
        Dim MI As MethodInfo = Nothing
        Dim cinfo As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' For type "App.MainForm" and culture "de-DE" this tries "App.MainForm.de-DE.resources",
        ' then falls back to "App.MainForm.resources".
        Dim s As Stream = t.Assembly.GetManifestResourceStream(t.FullName & "." & cinfo.Name & ".resources")
        If s Is Nothing Then s = t.Assembly.GetManifestResourceStream(t.FullName & ".resources")
        ' Exiting here still runs the Finally below, so F's layout is resumed.
        If s Is Nothing Then Exit Sub
        Dim rs As New ResourceSet(s)
        Dim resEnum As IDictionaryEnumerator = rs.GetEnumerator
        ' r only records which keys exist, so later lookups apply just what the resources define.
        Dim r As New Hashtable
        While resEnum.MoveNext
          r.Add(resEnum.Key, resEnum.Value)
        End While
        ' Closing the set closes its stream; the values are read through rm below.
        rs.Close()
        If r.Count = 0 Then Exit Sub
        Dim fields As FieldInfo()
        ' For components, fields of the type and each base type are gathered, stopping before
        ' Component itself; other objects use only their own declared fields.
        If TypeOf F Is System.ComponentModel.Component Then
          Dim c As Integer = 0
          Dim d As Type = t
          ' The first pass counts fields so the array is sized exactly; with none, c is 0 and New
          ' FieldInfo(-1) is an empty array.
          While Not d Is Nothing
            Dim f1 As FieldInfo() = d.GetFields(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            c += f1.Length
            d = d.BaseType
            If d Is GetType(Component) Then Exit While
          End While
          fields = New FieldInfo(c - 1) {}
          d = t
          c = 0
          While Not d Is Nothing
            Dim F2 As FieldInfo() = d.GetFields(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            Dim fx As Integer
            For fx = 0 To F2.Length - 1
              fields(c) = F2(fx)
              c += 1
            Next
            d = d.BaseType
            If d Is GetType(Component) Then Exit While
          End While
        Else
          fields = t.GetFields(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
        End If
        Dim fi As Integer
        Dim cx As Control
        For fi = 0 To fields.Length - 1
          Dim fx As FieldInfo = fields(fi)
          If fx.FieldType.IsClass Then
            Dim ot As Object = fx.GetValue(F)
            If Not ot Is Nothing AndAlso TypeOf ot Is Control Then
              cx = CType(ot, Control)
              If cx.Controls.Count > 0 Then cx.SuspendLayout()
            End If
          End If
        Next
        Dim rm As New ComponentResourceManager(t)
        For fi = 0 To fields.Length - 1
          Dim fx As FieldInfo = fields(fi)
          ' Fields marked NonSerialized and value-type fields are skipped.
          If fx.IsNotSerialized OrElse Not fx.FieldType.IsClass Then
          Else
            Dim ot As Object = fx.GetValue(F)
            If ot Is Nothing Then
            Else
              ' Name lookup order: a String Name property, then a property of F whose getter
              ' returns this same instance, then the field name.
              Dim objpi As PropertyInfo = ot.GetType.GetProperty("Name", GetType(String))
              Dim s1 As String = Nothing
              If Not objpi Is Nothing Then
                Try : s1 = CType(objpi.GetValue(ot, Nothing), String) : Catch : End Try
              End If
              If s1 Is Nothing OrElse s1 = "" Then
                Dim pa As PropertyInfo() = t.GetProperties(BindingFlags.DeclaredOnly Or BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
                Dim pai As Integer
                For pai = 0 To pa.Length - 1
                  MI = pa(pai).GetGetMethod(True)
                  ' The getter must take no parameters and return exactly the object's runtime
                  ' type.
                  If Not MI Is Nothing AndAlso MI.ReturnType Is ot.GetType AndAlso MI.GetParameters.Length = 0 Then
                    Dim tobj As Object = MI.Invoke(F, Nothing)
                    If tobj Is ot Then
                      s1 = pa(pai).Name
                      Exit For
                    End If
                  End If
                Next
              End If
              If s1 Is Nothing OrElse s1 = "" Then s1 = fx.Name
              If Not s1 Is Nothing AndAlso Not s1 = "" Then
                rm.ApplyResources(ot, s1)
                Dim pdc As PropertyDescriptorCollection = TypeDescriptor.GetProperties(ot)
                Dim pci As Integer
                For pci = 0 To pdc.Count - 1
                  Dim pd As PropertyDescriptor = pdc(pci)
                  If pd.SerializationVisibility = DesignerSerializationVisibility.Content Then
                    Dim contOBJ As Object = pd.GetValue(ot)
                    If TypeOf contOBJ Is IList Then
                      Dim cii As Integer
                      For cii = 0 To CType(contOBJ, IList).Count - 1
                        ' Keys follow the designer pattern: for "comboBox1" and "Items", index 0
                        ' reads "comboBox1.Items", index 1 "comboBox1.Items1", index 2
                        ' "comboBox1.Items2".
                        Dim cis As String = s1 & "."c & pd.Name
                        If cii > 0 Then cis &= cii.ToString
                        ' Only existing slots are replaced, so extra resource entries add no
                        ' items; failed assignments are skipped.
                        If r.ContainsKey(cis) Then
                          Dim contit As Object = rm.GetObject(cis)
                          Try : CType(contOBJ, IList)(cii) = contit : Catch : End Try
                        End If
                      Next
                    End If
                  End If
                Next
              End If
            End If
          End If
        Next
        ' "$this" entries hold the properties of F itself.
        Try : rm.ApplyResources(F, "$this") : Catch : End Try
        If r.ContainsKey("$this.AutoScaleDimensions") Then
          Dim adim As Object = rm.GetObject("$this.AutoScaleDimensions")
          If TypeOf adim Is Size Then CType(F, ContainerControl).AutoScaleDimensions = New SizeF(CType(adim, Size).Width, CType(adim, Size).Height)
        End If
        ' Resumes in the reverse of the suspension order, forcing a layout pass on each control
        ' that has children.
        For fi = fields.Length - 1 To 0 Step -1
          Dim fx As FieldInfo = fields(fi)
          If fx.FieldType.IsClass Then
            Dim ot As Object = fx.GetValue(F)
            If Not ot Is Nothing AndAlso TypeOf ot Is Control Then
              cx = CType(ot, Control)
              If cx.Controls.Count > 0 Then
                cx.ResumeLayout(False)
                cx.PerformLayout()
              End If
            End If
          End If
        Next
      Finally
        If TypeOf F Is Control Then CType(F, Control).ResumeLayout(False)
      End Try
    Catch
    End Try
  End Sub
End Class
End Namespace
