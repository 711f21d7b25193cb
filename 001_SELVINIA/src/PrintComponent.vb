Friend Partial Class PrintComponent

End Class
