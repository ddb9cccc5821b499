' テストプロジェクトからフォームとモジュール（Friend）を使えるようにする
<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("KeirinCommander2.Tests")>
