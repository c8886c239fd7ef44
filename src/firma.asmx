<%@ WebService Language="VB" CodeBehind="firma.asmx.vb" Class="firma.firma" %>
