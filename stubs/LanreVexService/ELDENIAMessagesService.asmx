<%@ WebService Language="VB" Class="LanreVexService.ELDENIAMessageClass, LanreVexService" %>
