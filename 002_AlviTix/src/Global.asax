<%@ Application Language="C#" Inherits="AlviTix.Global" %>
