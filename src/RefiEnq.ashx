<%@ WebHandler Language="C#" Class="WELNONO.RefiEnq" %>
