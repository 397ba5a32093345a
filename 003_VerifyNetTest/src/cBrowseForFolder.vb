' Declares an empty public class with explicit and strict typing on; it holds no members.
Option Explicit On 
Option Strict On

Public Class cBrowseForFolder

End Class
