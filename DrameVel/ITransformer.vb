''' <summary>
''' Contract for a transform that reads an input slice and writes into an output buffer at an
''' offset, given a random number generator.
''' </summary>
Friend Interface ITransformer

    Function GetOutputSize() As Integer
    Function GetStatus() As Integer
    Function Transform(input As Byte(), inputOffset As Integer, inputCount As Integer, output As Byte(), outputOffset As Integer, random As System.Security.Cryptography.RandomNumberGenerator) As Integer

End Interface
