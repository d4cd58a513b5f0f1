Imports NUnit.Framework

''' <summary>
''' The rules of SIC.Functions that the contact screens rest on.
''' </summary>
<TestFixture>
Public Class FunctionsTests

    ''' <summary>
    ''' One Geral instance serves every test in the fixture, so nothing here may rely on state left
    ''' in it by another test.
    ''' </summary>
    Private Functions As New SIC.Functions.Geral

    <Test>
    Public Sub CPF_check_digits_and_format()
        ' By the well-known CPF rule, 1,1,1,4,4,4,7,7,7 weighted 10 down to 2 sum to 162, which
        ' leaves 8 mod 11, so the first digit is 11-8=3; adding that 3 and weighting 11 down to 2
        ' gives 204, which leaves 6, so the second digit is 5.
        Assert.AreEqual("35", Functions.CPF_Digito("111444777"))
        Assert.IsTrue(Functions.CPF_Correto("111.444.777-35"))
        Assert.IsFalse(Functions.CPF_Correto("111.444.777-36"))
        ' Ten digits are padded on the left with a zero to the eleven a CPF needs before the dots
        ' and dash are placed.
        Assert.AreEqual("011.144.477-73", Functions.CPF_Editado("1114447773"))
    End Sub

    <Test>
    Public Sub CNPJ_check_digits_and_format()
        Assert.AreEqual("81", Functions.CNPJ_Digito("112223330001"))
        Assert.IsTrue(Functions.CNPJ_Correto("11.222.333/0001-81"))
        Assert.IsFalse(Functions.CNPJ_Correto("11.222.333/0001-82"))
        Assert.AreEqual("11.222.333/0001-81", Functions.CNPJ_Editado("11222333000181"))
        ' More than 11 digits is a CNPJ, up to 11 a CPF.
        Assert.AreEqual("11.222.333/0001-81", Functions.CNPJCPF_Editado("11222333000181"))
        ' Eleven digits fall on the CPF side of the rule, so the CPF check digits are what is
        ' tested.
        Assert.IsTrue(Functions.CNPJCPF_Correto("11144477735"))
    End Sub

    <Test>
    Public Sub Data_Editada_fills_and_pivots()
        Assert.AreEqual("01/02/1999", Functions.Data_Editada("010299"))
        Assert.AreEqual("01/02/2049", Functions.Data_Editada("010249"))
        ' Dashes are accepted as separators and come out as slashes.
        Assert.AreEqual("25/12/2014", Functions.Data_Editada("25-12-2014"))
        ' With the year left out, the current year is filled in, so the expected text is built
        ' from Now in the same way.
        Assert.AreEqual("25/12/" & Now.Year.ToString("0000"), Functions.Data_Editada("2512"))
    End Sub

    <Test>
    Public Sub Hora_Editada_reads_hours_and_minutes()
        Assert.AreEqual("09:30", Functions.Hora_Editada("930"))
        Assert.AreEqual("14:05", Functions.Hora_Editada("14:05"))
        Assert.AreEqual("00:07", Functions.Hora_Editada("7"))
    End Sub

    <Test>
    Public Sub CEP_is_padded_on_the_right()
        ' Five digits are completed with "000" on the right before the dash, while eight digits
        ' only gain the dash.
        Assert.AreEqual("12345-000", Functions.CEP_Editado("12345"))
        Assert.AreEqual("95010-550", Functions.CEP_Editado("95010550"))
    End Sub

End Class
