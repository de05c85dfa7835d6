<%@ Page Language="C#" Inherits="Pivot.Tests.SecurityProbe" AutoEventWireup="false" %>
